' The page moves values between its controls and the single-row tables of the shared dataset
' dsFlds, clears and enables those controls, and sends the dataset to objOMan for saving,
' printing, UI events and page setup. A round trip copies control values into row 0 of four tables
' with FnAssignToDataset, stamps evDateTime, serializes dsFlds through objXmlMsg, loads the
' returned XML back into dsFlds, and then runs the tasks named in its evTaskName column through
' FnExecuteTask. FnRetriveFromDs reads the columns that FnAssignToDataset writes, and
' FnClearDataset blanks the same columns, so a column added to one of the three must be added to
' the others. Several enable and clear hooks have empty bodies, and FnShowNonKeyFlds calls them
' alongside the ones that do work.
Imports System.Data
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Security
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Web.HttpContext
Imports System.Data.SqlClient
Partial Public Class UL_AssetsLiablities_View
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Copies every edit control and hidden field into row 0 of CUS_tAssetLiableDetl, TBLCONTROL
    ''' and TBLCONTROLDEF as text, so the dataset holds the screen's current state before it is
    ''' serialized. Each table gets a new blank row first when it is empty, because the With blocks
    ''' index Rows(0) directly and would throw on an empty table.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            If dsFlds.Tables("CUS_tAssetLiableDetl").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("CUS_tAssetLiableDetl").NewRow
                dsFlds.Tables("CUS_tAssetLiableDetl").Rows.Add(drNewRow)
            End If
            ' Only row 0 is read or written, so any further rows in this table are ignored by this
            ' page.
            With dsFlds.Tables("CUS_tAssetLiableDetl").Rows(0)
                .Item("DBrID") = DTXTBrID.Text.ToString()
                .Item("BrID") = TXTBrID.Text.ToString()
                .Item("DCusID") = DTXTCusID.Text.ToString()
                .Item("CusID") = TXTCusID.Text.ToString()
                .Item("AssetType") = VLBAssetType.Text.ToString()
                .Item("AssetSubType") = VLBAssetSubType.Text.ToString()
                .Item("AssetID") = VLBAssetID.Text.ToString()
                .Item("AssetManfact") = VLBAssetManfact.Text.ToString()
                .Item("AssetModel") = VLBAssetModel.Text.ToString()
                .Item("PresentVal") = VLBPresentVal.Text.ToString()
                .Item("AssetVal") = VLBAssetVal.Text.ToString()
                .Item("valuedDt") = VLBvaluedDt.Text.ToString()
                .Item("NoofItems") = VLBNoofItems.Text.ToString()
                .Item("AcquiredOn") = VLBAcquiredOn.Text.ToString()
                .Item("ValidFrom") = VLBValidFrom.Text.ToString()
                .Item("ValidTo") = VLBValidTo.Text.ToString()
                .Item("Remarks") = VLBRemarks.Text.ToString()
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drNewRow)
            End If
            ' The grid's state is held as its grid XML, totals XML, deleted-row list and record
            ' count, so the grid can be rebuilt from these four columns in FnRetriveFromDs.
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("AsstLiab_GrdXml") = GRDAsstLiab.GetGridXml
                .Item("AsstLiab_TotXml") = GRDAsstLiab.GetTotXml
                .Item("AsstLiab_DelRows") = GRDAsstLiab.GetDelRows
                .Item("AsstLiab_GridRecCnt") = GRDAsstLiab.GetRecCnt
                .Item("Types") = VLBTypes.Text.ToString()
                .Item("TypeHdn") = HDNTypeHdn.Value.ToString()
                .Item("BusnsDt") = HDNBusnsDt.Value.ToString()
                .Item("OprBrID") = HDNOprBrID.Value.ToString()
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drNewRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString()
                .Item("URL") = HDN_URL.Value.ToString()
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString()
            End With
            ' The task table only gets its row ensured here; its contents are cleared through
            ' ProcClearOMTaskDS, the same call FnClearDataset makes.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drNewRow)
            End If
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Does the reverse of FnAssignToDataset. It first fills the status, modified-by and
    ''' modified-date spans from FnRtnColValue, then writes row 0 of the same three tables back into
    ''' the controls. FnChkDBNull receives each column value with the type to convert it to.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            ' A row added here has only null columns, so the controls show whatever FnChkDBNull
            ' gives for DBNull.
            If dsFlds.Tables("CUS_tAssetLiableDetl").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("CUS_tAssetLiableDetl").NewRow
                dsFlds.Tables("CUS_tAssetLiableDetl").Rows.Add(drNewRow)
            End If
            With dsFlds.Tables("CUS_tAssetLiableDetl").Rows(0)
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DTXTCusID.Text = FnChkDBNull(.Item("DCusID"), "String")
                TXTCusID.Text = FnChkDBNull(.Item("CusID"), "String")
                VLBAssetType.Text = FnChkDBNull(.Item("AssetType"), "String")
                VLBAssetSubType.Text = FnChkDBNull(.Item("AssetSubType"), "String")
                VLBAssetID.Text = FnChkDBNull(.Item("AssetID"), "String")
                VLBAssetManfact.Text = FnChkDBNull(.Item("AssetManfact"), "String")
                VLBAssetModel.Text = FnChkDBNull(.Item("AssetModel"), "String")
                VLBPresentVal.Text = FnChkDBNull(.Item("PresentVal"), "String")
                VLBAssetVal.Text = FnChkDBNull(.Item("AssetVal"), "String")
                VLBvaluedDt.Text = FnChkDBNull(.Item("valuedDt"), "String")
                VLBNoofItems.Text = FnChkDBNull(.Item("NoofItems"), "String")
                VLBAcquiredOn.Text = FnChkDBNull(.Item("AcquiredOn"), "String")
                VLBValidFrom.Text = FnChkDBNull(.Item("ValidFrom"), "String")
                VLBValidTo.Text = FnChkDBNull(.Item("ValidTo"), "String")
                VLBRemarks.Text = FnChkDBNull(.Item("Remarks"), "String")
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drNewRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                GRDAsstLiab.GetGridXml = FnChkDBNull(.Item("AsstLiab_GrdXml"), "String")
                GRDAsstLiab.GetTotXml = FnChkDBNull(.Item("AsstLiab_TotXml"), "String")
                GRDAsstLiab.GetDelRows = FnChkDBNull(.Item("AsstLiab_DelRows"), "String")
                ' The record count is read as "Int32" rather than "String", which matches the
                ' numeric 0 that FnClearDataset stores.
                GRDAsstLiab.GetRecCnt = FnChkDBNull(.Item("AsstLiab_GridRecCnt"), "Int32")
                VLBTypes.Text = FnChkDBNull(.Item("Types"), "String")
                HDNTypeHdn.Value = FnChkDBNull(.Item("TypeHdn"), "String")
                HDNBusnsDt.Value = FnChkDBNull(.Item("BusnsDt"), "String")
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drNewRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drNewRow)
            End If
            ' The task table is read through FnGetOMTaskGroup, which receives the whole dataset,
            ' rather than by assigning its columns to controls.
            FnGetOMTaskGroup(dsFlds)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Has an empty body; no parent-form controls are cleared.
    ''' </summary>
    Public Function FnClearParentFrmCtls()
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Clears the grid and every non-key input and hidden field. The branch and customer key boxes
    ''' are left to FnClearParentFrmKeyCtls, and HDNOprBrID is not reset here.
    ''' </summary>
    Public Function FnClearCtls()
        Try
            GRDAsstLiab.ClearGrid()
            VLBTypes.Text = ""
            VLBAssetType.Text = ""
            VLBAssetSubType.Text = ""
            VLBAssetID.Text = ""
            VLBAssetManfact.Text = ""
            VLBAssetModel.Text = ""
            VLBPresentVal.Text = ""
            VLBAssetVal.Text = ""
            VLBvaluedDt.Text = ""
            VLBNoofItems.Text = ""
            VLBAcquiredOn.Text = ""
            VLBValidFrom.Text = ""
            VLBValidTo.Text = ""
            VLBRemarks.Text = ""
            HDNTypeHdn.Value = ""
            HDNBusnsDt.Value = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Clears both the D-prefixed and the editable branch and customer boxes, so display and entry
    ''' values are emptied together.
    ''' </summary>
    Public Function FnClearParentFrmKeyCtls()
        Try
            DTXTBrID.Text = ""
            TXTBrID.Text = ""
            DTXTCusID.Text = ""
            TXTCusID.Text = ""
        Catch
            Throw
        End Try
    End Function
    Public Function FnClearKeyCtls()
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Focus goes to VLBTypes only when it is enabled. The child-page and standalone branches act
    ''' the same.
    ''' </summary>
    Public Function FnFocusToFirstCtl()
        Try
            If IsChildPage Then
                If VLBTypes.Enabled Then SetFocus("VLBTypes")
            Else
                If VLBTypes.Enabled Then SetFocus("VLBTypes")
            End If
        Catch
            Throw
        End Try
    End Function
    ''From Parent Layer
    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Toggles the grid and every non-key input together. The add-row button is an HTML control
    ''' with a Disabled property, so it takes the inverse of Enabled.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            GRDAsstLiab.Enabled = Enabled
            btnAddToGRDAsstLiab.Disabled = Not Enabled
            VLBTypes.Enabled = Enabled
            VLBAssetType.Enabled = Enabled
            VLBAssetSubType.Enabled = Enabled
            VLBAssetID.Enabled = Enabled
            VLBAssetManfact.Enabled = Enabled
            VLBAssetModel.Enabled = Enabled
            VLBPresentVal.Enabled = Enabled
            VLBAssetVal.Enabled = Enabled
            VLBvaluedDt.Enabled = Enabled
            VLBNoofItems.Enabled = Enabled
            VLBAcquiredOn.Enabled = Enabled
            VLBValidFrom.Enabled = Enabled
            VLBValidTo.Enabled = Enabled
            VLBRemarks.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function
    ''From Parent Layer
    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    ''From Parent Layer
    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        ' Only the editable branch and customer boxes are toggled; the D-prefixed boxes keep their
        ' state.
        Try
            TXTBrID.Enabled = Enabled
            TXTCusID.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    ''From Parent SubKey Layer
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        ' Sets the lookup buttons for branch and customer to disabled or enabled and gives them
        ' the matching "find" or "finddisabled" CSS class. The old Class attribute is removed
        ' first, so each button ends with the single class for its state.
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTCusID.Disabled = Not Enabled
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTCusID.Attributes.Remove("Class")
            If Enabled Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTCusID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTCusID.Attributes.Add("Class", "finddisabled")
            End If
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
    ''From Parent SubLayer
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
    ''' When SetXml is True, copies column CtlName from row 0 of table TableName into Hdnxml. When
    ''' it is False, nothing happens. It throws if the table has no rows or either name is not in
    ''' the dataset.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0)(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks every column that FnAssignToDataset writes, creating row 0 where a table is empty.
    ''' Strings become "", and the grid record count becomes 0 so that the "Int32" read in
    ''' FnRetriveFromDs still gets a number.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            If dsFlds.Tables("CUS_tAssetLiableDetl").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("CUS_tAssetLiableDetl").NewRow
                dsFlds.Tables("CUS_tAssetLiableDetl").Rows.Add(drNewRow)
            End If
            With dsFlds.Tables("CUS_tAssetLiableDetl").Rows(0)
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DCusID") = ""
                .Item("CusID") = ""
                .Item("AssetType") = ""
                .Item("AssetSubType") = ""
                .Item("AssetID") = ""
                .Item("AssetManfact") = ""
                .Item("AssetModel") = ""
                .Item("PresentVal") = ""
                .Item("AssetVal") = ""
                .Item("valuedDt") = ""
                .Item("NoofItems") = ""
                .Item("AcquiredOn") = ""
                .Item("ValidFrom") = ""
                .Item("ValidTo") = ""
                .Item("Remarks") = ""
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drNewRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("AsstLiab_GrdXml") = ""
                .Item("AsstLiab_TotXml") = ""
                .Item("AsstLiab_DelRows") = ""
                .Item("AsstLiab_GridRecCnt") = 0
                .Item("Types") = ""
                .Item("TypeHdn") = ""
                .Item("BusnsDt") = ""
                .Item("OprBrID") = ""
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drNewRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drNewRow)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Switches the page between key-entry mode and detail mode. For example, on a standalone page
    ''' ShwNonKeyflds = True enables the detail controls, disables the branch and customer boxes and
    ''' their lookup buttons, and focuses VLBTypes; False does the opposite and focuses TXTBrID. On
    ''' a child page every parent-layer control is disabled whatever the argument.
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
            ' The page's own layers are set the same way on child and standalone pages: detail
            ' controls follow ShwNonKeyflds and key controls take its inverse.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)

            ' Callers pass IsSetFocus = False to change enabled states without moving focus.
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
    ''' On a child page no focus is set, since FnShowNonKeyFlds has disabled the parent key boxes
    ''' there.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            If IsChildPage Then
            Else
                If TXTBrID.Enabled Then SetFocus("TXTBrID")
            End If
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Saves the screen. Control values go into the dataset first; otherwise stale values would be
    ''' serialized. The dataset is then stamped, sent as XML to objOMan.FnSetToDB, and element 1 of
    ''' the returned array is loaded back into dsFlds. Element 0 is the result, and FnExecuteTask
    ''' then runs whatever tasks the reply names.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            Dim ReturnStringArray() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ReturnStringArray = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The reply overwrites dsFlds, so the controls still show the old values until
            ' FnRetriveFromDs is called.
            Call objXmlMsg.FuncGetXMLString(ReturnStringArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = ReturnStringArray(0)
            FnExecuteTask(IsFromPB:=False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Takes the same steps and the same FnSetToDB call as FnExecuteValues; only the function name
    ''' differs.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            Dim ReturnStringArray() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ReturnStringArray = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(ReturnStringArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = ReturnStringArray(0)
            FnExecuteTask(IsFromPB:=False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Runs the same round trip through FnCallFrmUIEvent, passing the control and event names. The
    ''' server's element 0 is returned as a String.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            Dim ReturnStringArray() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ReturnStringArray = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(ReturnStringArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = ReturnStringArray(0)
            FnExecuteTask(IsFromPB:=False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other round trips, it skips FnAssignToDataset, so the dataset is sent as it
    ''' stands rather than with the controls' values.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            Dim ReturnStringArray() As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ReturnStringArray = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(ReturnStringArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = ReturnStringArray(0)
            FnExecuteTask(IsFromPB:=False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Splits a "|"-separated task list. With a function name it builds one JavaScript call per
    ''' task; for example, "A|B" with "FnExecuteTasks" gives
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty name it runs each task on the
    ''' server through FnExeCuteServerTasks and returns Nothing. An empty Value still yields one
    ''' empty entry from Split.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim aryRecords() As String = Split(Value, "|")
            Dim iLoop, iCount As Integer
            iCount = aryRecords.Length - 1
            For iLoop = 0 To iCount
                If (FnName <> "") Then
                    ' The function's own return variable serves as the accumulator; concatenating
                    ' onto its initial Nothing acts as starting from an empty string.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & aryRecords(iLoop) & "');"
                Else
                    FnExeCuteServerTasks(aryRecords(iLoop))
                End If

            Next
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads evTaskName from the dataset into ViewState("ScrTaskName"), so the value survives a
    ''' postback. When the list is not empty it registers a client script calling FnExecuteTasks for
    ''' each task. The key is "ExecuteTask" or, when IsFromPB is True, "DefaultExecuteTask", so both
    ''' can appear on one response. The same tasks then run on the server, and AsgnEntColintoStorage
    ''' follows.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            Dim strScript As String
            If ViewState("ScrTaskName") <> "" Then
                strScript = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", strScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strScript)
                End If
                ' Server-side tasks run after the client script is registered, which only queues
                ' it, so the browser executes its calls when the response loads, after this server
                ' work.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

End Class
