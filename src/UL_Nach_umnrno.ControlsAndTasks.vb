' Moves the values of an upload page between its web controls and an in-memory DataSet named
' DETAIL, sends that DataSet as an XML message through objOMan, and turns the returned task list
' into browser script. FnInitDataset builds four tables with one row each. FnAssignToDataset
' copies control values into those rows before a round trip, and FnRetriveFromDs copies them back
' into the controls afterwards. Each action method stamps evDateTime, serializes dsFlds with
' FuncSetXMLString, hands strRetVal(1) of the reply back to FuncGetXMLString, returns strRetVal(0)
' and then calls FnExecuteTask. FnInitDataset has to run before any member here that looks up a
' dsFlds table by name.
#Region "Option Statements"

Option Strict Off
Option Explicit On

#End Region

#Region "Imports"

Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONO.OM_CustInfo
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.Global_asax

#End Region

Partial Public Class UL_Nach_umnrno
    Inherits System.Web.UI.Page

#Region "Data Members"

#End Region

#Region "Controls"

#End Region

    ''' <summary>
    ''' Sends the current screen as a delete request through objOMan.FnDeleteFrmDB and returns the
    ''' first element of the reply array.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            Dim strRetVal() As String
            ' Pushes the control values into dsFlds first, so the serialized message carries what
            ' is on screen now rather than the last reply.
            FnAssignToDataset()
            '-------------------------
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)
            '--------------------------
            strRetVal = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The reply is a two-element array: element 1 is the XML message, handed back with
            ' ColnEntVar and dsFlds so the response can be applied, and element 0 becomes the
            ' function's result.
            objXmlMsg.FuncGetXMLString(strRetVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = strRetVal(0)
            ' Runs after the reply is applied, because FnExecuteTask reads evTaskName from the
            ' response values.
            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Replaces dsFlds with a new DataSet of four named tables. Other methods in this class find
    ''' these tables by these exact literal names, so renaming a table means changing every lookup.
    ''' All columns are strings.
    ''' </summary>
    Public Function FnInitDataset()
        Try
            Dim rowBO As DataRow
            Dim colBO As DataColumnCollection

            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            'Creating a Table in the Dataset with the needed fields.

            dsFlds.Tables.Add("SAM_tECSAdv")
            ' The row is added before the columns are defined, and DataTable fills columns added
            ' later with DBNull in rows that already exist, so row 0 starts out with every cell
            ' DBNull.
            rowBO = dsFlds.Tables("SAM_tECSAdv").NewRow()
            dsFlds.Tables("SAM_tECSAdv").Rows.Add(rowBO)
            colBO = dsFlds.Tables("SAM_tECSAdv").Columns

            With colBO
                ' DPurpose holds the free text of DCBOPurpose, and Purpose holds the selected
                ' value of CBOPurpose.
                .Add("DPurpose", Type.GetType("System.String"))     '' Dynamic Purpose
                .Add("Purpose", Type.GetType("System.String"))  ''Purpose
                .Add("FilePath", Type.GetType("System.String"))  ''FilePath

            End With

            'Creating a Table in the Dataset with the needed fields.
            dsFlds.Tables.Add("TBLCONTROL")
            rowBO = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(rowBO)
            colBO = dsFlds.Tables("TBLCONTROL").Columns

            With colBO
                ' Grid_ECS carries the whole ds DataSet as one XML string, and BtnUpload is only
                ' ever written by FnClearDataset.
                .Add("BtnUpload", Type.GetType("System.String"))  ''Action Upload
                .Add("Grid_ECS", Type.GetType("System.String"))  ''Grid
            End With

            'Creating a Table in the Dataset with the needed fields.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            rowBO = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(rowBO)
            colBO = dsFlds.Tables("TBLCONTROLDEF").Columns

            With colBO
                ' These four cells mirror the hidden fields of the same names in both directions:
                ' FnAssignToDataset writes them and FnRetriveFromDs reads them back.
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))

            End With

            'Creating a Table in the Dataset with the needed fields.
            dsFlds.Tables.Add("TBLOMTASK")
            rowBO = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(rowBO)
            colBO = dsFlds.Tables("TBLOMTASK").Columns
            With colBO
                ' Row 0 of TBLOMTASK is handed to ProcClearOMTaskDS before sending and to
                ' FnGetOMTaskGroup after a reply.
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Each block first recreates row 0 if the reply left a table empty, so the Rows(0) writes
    ''' cannot go out of range. The tables themselves must already exist.
    ''' </summary>
    Public Function FnAssignToDataset()

        Try
            Dim MainBOrowDet As DataRow
            Dim MainBOrowControl As DataRow
            Dim MainBOrowControlDef As DataRow
            Dim MainBOrowTask As DataRow

            If dsFlds.Tables("SAM_tECSAdv").Rows.Count <= 0 Then
                MainBOrowDet = dsFlds.Tables("SAM_tECSAdv").NewRow()
                dsFlds.Tables("SAM_tECSAdv").Rows.Add(MainBOrowDet)
            End If

            With dsFlds.Tables("SAM_tECSAdv").Rows(0)
                .Item("DPurpose") = DCBOPurpose.Text.ToString ''Dynamic Purpose
                ' With no item selected, SelectedItem is Nothing and this line throws; the Catch
                ' passes the exception on to the caller.
                .Item("Purpose") = CBOPurpose.SelectedItem.Value.ToString ''Purpose
                ' Records only the file name reported by Fil_ECS1, not the file content.
                .Item("FilePath") = Fil_ECS1.FileName.ToString ''FilePath
            End With

            '*******TblGrid*********
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                MainBOrowControl = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(MainBOrowControl)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' Serializes the separate ds DataSet to XML and stores it in a single cell, so the
                ' grid travels inside the same message as the form fields.
                .Item("Grid_ECS") = ds.GetXml()
            End With

            '*******TblControlDef*********
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                MainBOrowControlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(MainBOrowControlDef)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)

                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString ''btnUploadPK
                .Item("URL") = HDN_URL.Value.ToString ''btnUploadURL
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString ''btnUploadTlBr
                .Item("DisableAll") = HDNDisableAll.Value.ToString ''btnUploadDisable
            End With

            '*****TblOmTask******
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                MainBOrowTask = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(MainBOrowTask)
            End If

            ' Called only after row 0 of TBLOMTASK is certain to exist.
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reverse of FnAssignToDataset, run after dsFlds holds a server reply. The status-bar texts
    ''' come from entity values rather than from dsFlds.
    ''' </summary>
    Public Function FnRetriveFromDs()

        Try

            Dim MainBOrowDet As DataRow
            Dim MainBOrowControl As DataRow
            Dim MainBOrowControlDef As DataRow
            Dim MainBOrowTask As DataRow
            Dim objDs As DataSet

            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            If dsFlds.Tables("SAM_tECSAdv").Rows.Count <= 0 Then
                MainBOrowDet = dsFlds.Tables("SAM_tECSAdv").NewRow()
                dsFlds.Tables("SAM_tECSAdv").Rows.Add(MainBOrowDet)
            End If

            With dsFlds.Tables("SAM_tECSAdv").Rows(0)
                CBOPurpose.ClearSelection()
                ' FindByValue returns Nothing when no list item has the converted Purpose value,
                ' and then setting Selected throws. The reply's Purpose must therefore match an
                ' item in CBOPurpose.
                CBOPurpose.Items.FindByValue(FnChkDBNull(.Item("Purpose"), "String")).Selected = True
                ' When ViewState FLAG is "1", the text the user typed in DCBOPurpose is kept and
                ' the grid XML below is not parsed.
                If Me.ViewState("FLAG") <> "1" Then
                    DCBOPurpose.Text = FnChkDBNull(.Item("DPurpose"), "String") ''for dynamic Purpose
                End If
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                MainBOrowControl = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(MainBOrowControl)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                If ToolTxt.Value = "" Then
                End If
                If FnChkDBNull(.Item("Grid_ECS"), "String") <> "" Then

                    ' btnHidden receives the raw grid XML whatever the FLAG is.
                    btnHidden.Value = FnChkDBNull(.Item("Grid_ECS"), "String")

                    If Me.ViewState("FLAG") <> "1" Then
                        ' Removes that literal suffix from the XML text before it is parsed into
                        ' objDs with objTdll.FnXMLToDS.
                        btnHidden.Value = Replace(btnHidden.Value, "T00:00:00+05:30", "")
                        objDs = objTdll.FnXMLToDS(btnHidden.Value, "")
                        If ToolTxt.Value <> "A" And ToolTxt.Value <> "R" Then

                        End If
                    End If
                End If
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                MainBOrowControlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(MainBOrowControlDef)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                MainBOrowTask = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(MainBOrowTask)
            End If

            ' Row 0 of TBLOMTASK is guaranteed above before the task group is read from the
            ' dataset.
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
    ''' Blanks the hidden fields and the dynamic purpose text but leaves the CBOPurpose selection
    ''' alone; FnClearKeyCtls clears that selection.
    ''' </summary>
    Public Function FnClearCtls()

        Try
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
            DCBOPurpose.Text = ""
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
    ''' CBOPurpose is the key field. Clearing it together with DCBOPurpose resets both parts of the
    ''' purpose.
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
    ''' CBOPurpose is the only key control toggled, so it is the control that FnShowNonKeyFlds
    ''' enables or disables as the key side.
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
    ''' When SetXml is True, copies row 0 of the named cell into Hdnxml; when it is False, nothing
    ''' happens. TableName must exist in dsFlds and have a row, or the lookup throws.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try

            If SetXml Then
                Hdnxml.Value = (dsFlds.Tables(TableName).Rows(0).Item(CtlName))
            End If
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Blanks the cells instead of removing rows, so row 0 of each table survives for later Rows(0)
    ''' access. Grid_ECS is not written here, so the grid XML from the last assignment stays in
    ''' place.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            Dim MainBOrowDet As DataRow
            Dim MainBOrowControl As DataRow
            Dim MainBOrowControlDef As DataRow
            Dim MainBOrowTask As DataRow

            If dsFlds.Tables("SAM_tECSAdv").Rows.Count <= 0 Then
                MainBOrowDet = dsFlds.Tables("SAM_tECSAdv").NewRow()
                dsFlds.Tables("SAM_tECSAdv").Rows.Add(MainBOrowDet)
            End If

            With dsFlds.Tables("SAM_tECSAdv").Rows(0)
                .Item("DPurpose") = ""  ''Dynamic Purpose
                .Item("Purpose") = ""  ''CycleID
                .Item("FilePath") = ""  ''Filepath
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                MainBOrowControl = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(MainBOrowControl)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("BtnUpload") = ""  ''Action Upload

            End With

            '*******TblControlDef*********
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                MainBOrowControlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(MainBOrowControlDef)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)

                .Item("HDU_PK_ID") = "" ''btnUploadPK
                .Item("URL") = "" ''btnUploadURL
                .Item("DynTlBrChange") = "" ''btnUploadTlBr
                .Item("DisableAll") = "" ''btnUploadDisable
            End With


            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                MainBOrowTask = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(MainBOrowTask)
            End If

            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Key and non-key controls are always set to opposite states. For example, with ShwNonKeyflds
    ''' False on a page that is not a child, FnEnableKeyCtls(True) sets CBOPurpose.Enabled to True
    ''' and focus moves to CBOPurpose.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)

        Try
            ' On a child page, all four parent-frame groups are disabled whatever ShwNonKeyflds
            ' is; only this page's own controls follow the flag.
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

            ' Focus goes to the group that was just enabled: the first non-key control when
            ' non-key fields are shown, otherwise the first key control.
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
    ''' Both branches do the same thing. Focus is requested only when CBOPurpose is enabled, so a
    ''' disabled combo never receives focus.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()

        Try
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
    ''' Same sequence as FnDeleteValues, but the serialized dataset goes to objOMan.FnSetToDB.
    ''' </summary>
    Public Function FnExecuteValues()
        Try

            Dim strRetVal() As String
            FnAssignToDataset()
            '-------------------------
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)
            '--------------------------
            strRetVal = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = strRetVal(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Uses the same FnSetToDB call and reply handling as FnExecuteValues.
    ''' </summary>
    Public Function FnPrintValues()
        Try

            Dim strRetVal() As String
            FnAssignToDataset()
            '-------------------------
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)
            '--------------------------
            strRetVal = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = strRetVal(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Passes the names of the control and the event that fired, along with the message, to
    ''' FnCallFrmUIEvent. The last argument is a fixed False.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            Dim strRetVal() As String
            FnAssignToDataset()
            '-------------------------
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)
            '--------------------------
            strRetVal = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride, False)
            objXmlMsg.FuncGetXMLString(strRetVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strRetVal(0)
            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Unlike the other action methods, it does not call FnAssignToDataset, so dsFlds is sent as it
    ''' stands, typically as built by FnInitDataset.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try

            Dim strRetVal() As String
            '-------------------------
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)
            '--------------------------
            strRetVal = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strRetVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strRetVal(0)
            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Splits a pipe-separated task list. With a script function name, it builds one call per
    ''' group; for example, "A|B" with FnExecuteTasks gives
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty name, it calls
    ''' FnExeCuteServerTasks for each group instead and returns Nothing, because strReturn is never
    ''' assigned.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim strReturn As String
            Dim strArrGrps() As String = Split(Value, "|")
            Dim i As Integer
            For i = 0 To strArrGrps.Length - 1
                If FnName <> "" Then
                    strReturn = strReturn & FnName & "('" & strArrGrps(i) & "');"
                Else
                    FnExeCuteServerTasks(strArrGrps(i))
                End If
            Next
            Return strReturn
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Reads evTaskName from the reply into ViewState and acts only when it is non-empty. Browser
    ''' tasks are registered as a startup script first, then the same groups are run on the server,
    ''' and finally AsgnEntColintoStorage is called.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try

            Dim ExecTaskScr As String
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If ViewState("ScrTaskName") <> "" Then
                ExecTaskScr = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                If Not IsFromPB Then
                    ' The two script keys differ, so a postback call and a normal call can each
                    ' register a script in the same request. Registering the same key twice on a
                    ' page keeps only the first script.
                    RegisterStartupScript("ExecuteTask", ExecTaskScr)
                Else
                    RegisterStartupScript("DefaultExecuteTask", ExecTaskScr)
                End If
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns a fixed XML block that maps page control names to their captions, including the page
    ''' caption under PGCaption.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>   <Table>    <PageCtlName>BtnUpload</PageCtlName>    <PageCtlCaption>Upload</PageCtlCaption>  </Table>  <Table>    <PageCtlName>FilePath</PageCtlName>    <PageCtlCaption>FilePath</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>ECS Upload</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Purpose</PageCtlName>    <PageCtlCaption>Cycle ID</PageCtlCaption>  </Table></DETAIL>"
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Called once per task group by FnSplitTaskGrp when no script function name is given.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function
End Class
