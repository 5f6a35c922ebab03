' Moves a single screen record between the page's web controls and the four one-row tables of
' dsFlds, sends that DataSet as XML to objOMan, and turns the task names in the reply into client
' script. FnInitDataset must run first, because every other method looks up the tables by name and
' reads or writes Rows(0). The three action methods (FnExecuteValues, FnPrintValues,
' FnUIEventRtnFuncs) each call FnAssignToDataset to copy the controls into dsFlds. Each then
' stamps evDateTime, serializes dsFlds with objXmlMsg, calls objOMan, hands the reply back with
' dsFlds and finishes with FnExecuteTask. FnPageInitFuncs runs the same sequence but skips
' FnAssignToDataset. FnRetriveFromDs runs in the opposite direction, copying row 0 back into the
' controls.
Imports System.Web.UI.WebControls

#Region "NameSpace"
#End Region

#Region "Imports"
#End Region

Partial Public Class UL_Enquire
    Inherits System.Web.UI.Page

#Region "Variable Declarations/Class Instantiation"
    'dataset
    'object instantiation for OM dll

#End Region

#Region "Control Initialization"

    ''' <summary>
    ''' Replaces dsFlds with a new DataSet. Each table gets its single empty row before its columns
    ''' are defined. Every later method relies on Rows(0) of these four tables existing.
    ''' </summary>
    Public Function FnInitDataset()
        Try
            dsFlds = New DataSet
            'assign Dataset Name
            dsFlds.DataSetName = "DETAIL"
            'create table in Dataset
            dsFlds.Tables.Add("SAM_tECSAdv")
            ' The row is added before its columns exist. Columns added afterwards still appear in
            ' it and hold DBNull until they are assigned.
            Dim RowFlds As DataRow = dsFlds.Tables("SAM_tECSAdv").NewRow
            dsFlds.Tables("SAM_tECSAdv").Rows.Add(RowFlds)
            ' add column to datatable in Dataset
            With dsFlds.Tables("SAM_tECSAdv").Columns
                ' The D-prefixed columns are filled from the DCBO/DTXT controls' Text. Their plain
                ' partners are filled from the matching key control, as FnAssignToDataset shows.
                .Add("DPurpose", Type.GetType("System.String"))
                .Add("Purpose", Type.GetType("System.String"))
                .Add("DBranchId", Type.GetType("System.String"))
                .Add("BranchId", Type.GetType("System.String"))
                .Add("DProductId", Type.GetType("System.String"))
                .Add("ProductId", Type.GetType("System.String"))
                .Add("DAccountId", Type.GetType("System.String"))
                .Add("AccountId", Type.GetType("System.String"))
            End With
            'create table in Dataset
            dsFlds.Tables.Add("TBLCONTROL")
            Dim RowCtlFlds As DataRow = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(RowCtlFlds)
            'add column to datatable in Dataset
            With dsFlds.Tables("TBLCONTROL").Columns
                ' FnAssignToDataset writes only Grid_ECS, as the XML of the class-level ds.
                ' BtnUpload is only ever set, to an empty string, by FnClearDataset.
                .Add("BtnUpload", Type.GetType("System.String"))
                .Add("Grid_ECS", Type.GetType("System.String"))
            End With

            'create table in Dataset
            dsFlds.Tables.Add("TBLCONTROLDEF")
            Dim RowFlds_Ctrl As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(RowFlds_Ctrl)
            ' add column to datatable in Dataset
            With dsFlds.Tables("TBLCONTROLDEF").Columns
                ' These four columns make a round trip with the hidden fields of the same names.
                ' They are written in FnAssignToDataset and read back in FnRetriveFromDs.
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With
            '*** OM Task
            dsFlds.Tables.Add("TBLOMTASK")
            Dim RowFlds_OMTask As DataRow = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(RowFlds_OMTask)
            'add columns as specified in editor display
            With dsFlds.Tables("TBLOMTASK").Columns
                ' This file never sets these columns itself. The table is passed whole to
                ' ProcClearOMTaskDS and FnGetOMTaskGroup.
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With

        Catch
            ' A bare Throw rethrows the original exception with its stack trace, so this Try/Catch
            ' adds no handling; every method here follows the same pattern.
            Throw
        End Try
    End Function
#End Region

#Region "XML Retrieval"
    ''' <summary>
    ''' Copies the current screen values into row 0 of each table. Each row-count check re-creates
    ''' the row if the table was emptied. The action methods call this first so the server receives
    ''' what is on screen.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            Dim RowFlds_Ctrl As DataRow
            If dsFlds.Tables("SAM_tECSAdv").Rows.Count <= 0 Then
                Dim RowFlds As DataRow = dsFlds.Tables("SAM_tECSAdv").NewRow
                dsFlds.Tables("SAM_tECSAdv").Rows.Add(RowFlds)
            End If
            'updating the dataset with the values 
            With dsFlds.Tables("SAM_tECSAdv").Rows(0)
                .Item("DPurpose") = DCBOPurpose.Text.ToString
                ' If the list has no selected item, SelectedItem is Nothing and reading Value
                ' raises a NullReferenceException. That exception is rethrown to the caller.
                .Item("Purpose") = CBOPurpose.SelectedItem.Value.ToString
                .Item("DBranchId") = DTXTBranchId.Text.ToString
                ' The cast to TextBox raises InvalidCastException if the control is of another
                ' type.
                .Item("BranchId") = CType(TXTBranchId, TextBox).Text.ToString
                .Item("DProductId") = DTXTProductId.Text.ToString
                .Item("ProductId") = CType(TXTProductId, TextBox).Text.ToString
                .Item("DAccountId") = DTXTAccountId.Text.ToString
                .Item("AccountId") = CType(TXTAccountId, TextBox).Text.ToString
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim RowFlds As DataRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(RowFlds)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' The whole class-level ds is stored as one XML string in a single cell.
                ' FnRetriveFromDs later copies it into btnHidden.
                .Item("Grid_ECS") = ds.GetXml
            End With

            'updating the dataset with the values 
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                RowFlds_Ctrl = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(RowFlds_Ctrl)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
                .Item("DisableAll") = HDNDisableAll.Value.ToString
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim RowFlds As DataRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(RowFlds)
            End If
            ' TBLOMTASK is given its row before the whole dsFlds is handed to ProcClearOMTaskDS.
            ProcClearOMTaskDS(dsFlds) 'clearing dataset 
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Retrieval from Dataset"
    ''' <summary>
    ''' Reverse of FnAssignToDataset: fills the controls from row 0 of each table, typically after a
    ''' server reply has been written into dsFlds. The four status labels come from FnRtnColValue
    ''' rather than from the tables.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim RowFlds_Ctrl As DataRow
            If dsFlds.Tables("SAM_tECSAdv").Rows.Count <= 0 Then
                Dim RowFlds As DataRow = dsFlds.Tables("SAM_tECSAdv").NewRow
                dsFlds.Tables("SAM_tECSAdv").Rows.Add(RowFlds)
            End If
            Dim RowFlds1 As DataRow = dsFlds.Tables("SAM_tECSAdv").Rows(0)
            CBOPurpose.ClearSelection()
            ' ClearSelection comes first because setting Selected on another item of a
            ' single-select list would leave two items selected. FindByValue returns Nothing when
            ' no item has the stored value, and then setting Selected throws.
            CBOPurpose.Items.FindByValue(CType(FnChkDBNull(RowFlds1("Purpose"), "String"), String)).Selected = True
            DTXTBranchId.Text = CType(FnChkDBNull(RowFlds1("DBranchId"), "String"), String)
            CType(TXTBranchId, TextBox).Text = CType(FnChkDBNull(RowFlds1("BranchId"), "String"), String)
            DTXTProductId.Text = CType(FnChkDBNull(RowFlds1("DProductId"), "String"), String)
            CType(TXTProductId, TextBox).Text = CType(FnChkDBNull(RowFlds1("ProductId"), "String"), String)
            DTXTAccountId.Text = CType(FnChkDBNull(RowFlds1("DAccountId"), "String"), String)
            CType(TXTAccountId, TextBox).Text = CType(FnChkDBNull(RowFlds1("AccountId"), "String"), String)

            ' Late-bound comparison treats an unset ViewState("FLAG") as an empty string, so the
            ' description and grid handling run unless FLAG is exactly "1".
            If ViewState("FLAG") <> "1" Then
                DCBOPurpose.Text = CType(FnChkDBNull(RowFlds1("DPurpose"), "String"), String)
            End If

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim RowFlds As DataRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(RowFlds)
            End If
            Dim RowCtlFlds As DataRow = dsFlds.Tables("TBLCONTROL").Rows(0)
            If ToolTxt.Value = "" Then
            End If
            ' btnHidden is refreshed only when the stored grid XML is non-empty; otherwise it
            ' keeps its previous value.
            If FnChkDBNull(RowCtlFlds("Grid_ECS"), "String") <> "" Then
                btnHidden.Value = CType(FnChkDBNull(RowCtlFlds("Grid_ECS"), "String"), String)
                If ViewState("FLAG") <> "1" Then
                    ' Removes every occurrence of exactly "T00:00:00+05:30", leaving only the text
                    ' before it in each value. A value with any other time or offset keeps its
                    ' suffix.
                    btnHidden.Value = Replace(btnHidden.Value, "T00:00:00+05:30", "")

                    ' This local ds shadows the class-level ds that FnAssignToDataset serializes,
                    ' so parsing here leaves that one unchanged.
                    Dim ds As DataSet = objTdll.FnXMLToDS(btnHidden.Value, "")
                    If Not ToolTxt.Value = "A" And Not ToolTxt.Value = "R" Then
                    End If
                End If
            End If
            'updating the dataset with the values 
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                RowFlds_Ctrl = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(RowFlds_Ctrl)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = CType(FnChkDBNull(.Item("HDU_PK_ID"), "String"), String)
                HDN_URL.Value = CType(FnChkDBNull(.Item("URL"), "String"), String)
                HdnDynTlBrChange.Value = CType(FnChkDBNull(.Item("DynTlBrChange"), "String"), String)
                HDNDisableAll.Value = CType(FnChkDBNull(.Item("DisableAll"), "String"), String)
            End With

            'update task group
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim RowFlds As DataRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(RowFlds)

            End If
            ' TBLOMTASK is guaranteed a row before the whole dsFlds is passed to FnGetOMTaskGroup.
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Form Controls"
#Region "Clear Controls"
    Public Function FnClearParentFrmCtls()
        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Empties the hidden fields and the product and account boxes. The branch boxes and the
    ''' CBOPurpose selection are left as they are; FnClearKeyCtls resets the purpose selection.
    ''' </summary>
    Public Function FnClearCtls()
        Try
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
    ''' Resets the key control, the purpose list, together with its description box.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try
            DCBOPurpose.Text = ""
            CBOPurpose.ClearSelection()
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Focus to First Control"
    Public Function FnFocusToFirstCtl()
        Try
            If IsChildPage = True Then
            Else
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Enable Controls"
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
    ''' CBOPurpose is the only key control. FnShowNonKeyFlds passes Not ShwNonKeyflds, so the list
    ''' can be edited exactly when the detail fields are not.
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
#End Region

#Region "Getting and Setting the Additional Details"
    ''' <summary>
    ''' With SetXml True, copies one cell of row 0 into Hdnxml; with False, it does nothing. An
    ''' empty table or an unknown column name raises an exception, which is rethrown.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                Me.Hdnxml.Value = dsFlds.Tables(TableName).Rows(0)(CtlName)
            End If

        Catch
            Throw
        End Try
    End Function
#End Region
#End Region

#Region "Clear Dataset "

    ''' <summary>
    ''' Resets chosen columns to empty strings instead of removing rows, so row 0 stays available to
    ''' the other methods. In SAM_tECSAdv only DPurpose and Purpose are reset, and in TBLCONTROL
    ''' only BtnUpload. Grid_ECS and the branch, product and account values keep their contents.
    ''' </summary>
    Public Function FnClearDataset()
        Try

            If dsFlds.Tables("SAM_tECSAdv").Rows.Count <= 0 Then
                Dim DataRowFlds As DataRow = dsFlds.Tables("SAM_tECSAdv").NewRow
                dsFlds.Tables("SAM_tECSAdv").Rows.Add(DataRowFlds)
            End If
            With dsFlds.Tables("SAM_tECSAdv").Rows(0)
                .Item("DPurpose") = ""
                .Item("Purpose") = ""

            End With


            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim DataRowFlds As DataRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(DataRowFlds)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("BtnUpload") = ""
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim DataRowFlds_ctrl As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(DataRowFlds_ctrl)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""

            End With

            '*** OM Task
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim DataRowFlds_omtask As DataRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(DataRowFlds_omtask)
            End If
            ProcClearOMTaskDS(dsFlds) 'clearing dataset for tasks
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Show Non Key Fields"
    ''' <summary>
    ''' Switches between key-entry mode and detail mode. For example, ShwNonKeyflds True on a
    ''' non-child page enables the parent non-key and sub controls, disables the parent key controls
    ''' and CBOPurpose, then focuses via FnFocusToFirstCtl. On a child page all four parent calls
    ''' receive False whatever the argument.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            If IsChildPage = True Then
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
            ' With IsSetFocus False the enable states still change but focus is left where it is.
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
#End Region

#Region "Focus to First Key Field"
    ''' <summary>
    ''' Both branches behave the same way. Focus moves to CBOPurpose only while it is enabled, since
    ''' focusing a disabled control would have no effect for the user.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            If IsChildPage = True Then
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
#End Region

#Region "Execute"
    ''' <summary>
    ''' The order matters. Controls are copied into dsFlds, evDateTime gets the value from
    ''' FnDateTimeStamp(Global_asax.DateFormat), and the serialized dsFlds goes to FnSetToDB. The
    ''' reply in strArr(1) is handed to FuncGetXMLString with dsFlds, and strArr(0) is returned.
    ''' FnExecuteTask runs last so it reads evTaskName after the reply has been handled. A reply
    ''' array with fewer than two elements raises IndexOutOfRangeException.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            Dim strArr() As String
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = strArr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Print"
    ''' <summary>
    ''' Runs the same steps and the same FnSetToDB call as FnExecuteValues; only the returned
    ''' function name differs.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            Dim strArr() As String
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = strArr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "UI Event Function"
    ''' <summary>
    ''' Same sequence as FnExecuteValues, except that objOMan.FnCallFrmUIEvent also receives the
    ''' control and event names and a fixed False as its last argument.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            Dim strArr() As String
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strArr = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride, False)
            objXmlMsg.FuncGetXMLString(strArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strArr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Page Init Functions"
    ''' <summary>
    ''' Unlike the action methods, this does not call FnAssignToDataset, so dsFlds is sent as it
    ''' currently stands, with only evDateTime refreshed.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            Dim strArr() As String

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strArr = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strArr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Server Task "
    ''' <summary>
    ''' Splits a pipe-separated list of task names and works in one of two modes. With FnName
    ''' "FnExecuteTasks" and Value "A|B" it returns "FnExecuteTasks('A');FnExecuteTasks('B');". With
    ''' an empty FnName it passes each name to FnExeCuteServerTasks and returns Nothing. Empty
    ''' segments, as in "A||B", still produce a call with an empty name.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Dim i As Integer
        Try
            Dim VarData() As String
            Dim VarDataCnt As Integer
            VarData = Split(Value, "|")
            VarDataCnt = VarData.Length - 1
            For i = 0 To VarDataCnt
                If Not FnName = "" Then
                    ' The return value starts as Nothing, and & treats Nothing as an empty string,
                    ' so the first pass yields just the first call.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & VarData(i) & "');"
                Else
                    FnExeCuteServerTasks(VarData(i))
                End If
            Next

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Keeps evTaskName in ViewState, then emits one client call per task name and passes the same
    ''' names to the server-side dispatch. An empty or missing task name, which late binding
    ''' compares as an empty string, skips all of this.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Me.ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If Me.ViewState("ScrTaskName") <> "" Then
                Dim StrScript As String
                StrScript = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                If IsFromPB = False Then
                    ' RegisterStartupScript keeps only the first script registered under a key in
                    ' a request. The two keys let a call with IsFromPB True and one without it
                    ' both emit their script.
                    RegisterStartupScript("ExecuteTask", StrScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrScript)
                End If
                ' The second pass with an empty function name dispatches the same task list on the
                ' server after the script has been registered. AsgnEntColintoStorage then runs
                ' once per non-empty task list.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Returns a fixed XML caption list with six Table entries, each pairing a PageCtlName with the
    ''' caption to display. For example, the Purpose control is captioned "Cycle ID".
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            FnXMLforCaption = "<DETAIL>   <Table>    <PageCtlName>BtnUpload</PageCtlName>    <PageCtlCaption>Upload</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>ECS Upload</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Purpose</PageCtlName>    <PageCtlCaption>Cycle ID</PageCtlCaption>  </Table>   <Table>    <PageCtlName>AccountId</PageCtlName>    <PageCtlCaption>AccountId</PageCtlCaption>  </Table>    <Table>    <PageCtlName>BranchId</PageCtlName>    <PageCtlCaption>BranchId</PageCtlCaption>  </Table>     <Table>    <PageCtlName>ProductId</PageCtlName>    <PageCtlCaption>ProductId</PageCtlCaption>  </Table>  </DETAIL>"
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Receives one task name at a time from FnSplitTaskGrp when that method is called with an
    ''' empty function name.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)


    End Function


End Class

#Region "End of Code"
#End Region
