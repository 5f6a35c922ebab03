' Holds the data-exchange and control-state logic of a page that works on a single record with a
' purpose selection, a file name, a grid and four hidden fields. FnInitDataset builds dsFlds, a
' DataSet named DETAIL with four one-row tables, and every other method indexes those tables by
' name, so it has to run first. Each action method copies the controls into dsFlds with
' FnAssignToDataset, stamps evDateTime, and serializes dsFlds through objXmlMsg.FuncSetXMLString.
' It then sends that to an objOMan call, hands the second reply element back to FuncGetXMLString
' with dsFlds, and returns the first element. FnExecuteTask then turns the evTaskName value into
' browser script and server-task dispatch, while FnRetriveFromDs copies dsFlds back into the
' controls.
Imports System.Web
Imports System.Data
Imports System.Web.HttpContext
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.HttpServerUtility
Imports System.Data.SqlClient


Imports WELNONO.OM_CustInfo
Imports DAL_CustInfo
Imports WELNONOFRW
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTXMLMessage

Partial Public Class UL_BRSBRIDFETCH_CCC
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns element 0 of the FnDeleteFrmDB reply. The array declared here is replaced by the
    ''' array that call returns, so its bounds come from objOMan, not from this declaration.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            Dim aryScrVal(1) As String
            FnAssignToDataset()
            ' The stamp must be written after FnAssignToDataset and before FuncSetXMLString, so
            ' that it is inside the message that is sent.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)   'Added string for DB synchronization
            '***Calling OM delete function***
            aryScrVal = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Reads element 1 of the reply. A reply with fewer than two elements raises
            ' IndexOutOfRangeException here, and the Catch below passes it on.
            objXmlMsg.FuncGetXMLString(aryScrVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            '***Returning the revert value to the UI through aspx page***
            FnDeleteValues = aryScrVal(0)
            ' Runs after the reply has been handed to FuncGetXMLString, so it reads evTaskName as
            ' this round trip left it. The return value is already set at this point.
            FnExecuteTask()
        Catch
            ' A bare Throw re-raises the same exception with its stack intact; every method here
            ' wraps its body this way, so errors surface in the caller.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Replaces dsFlds with a new DataSet, which discards any values from earlier calls. Each table
    ''' gets its row before its columns are defined.
    ''' </summary>
    Public Function FnInitDataset()
        Try
            Dim i As Integer
            Dim HCol As DataColumnCollection
            Dim ContDr As DataRow
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            ''***Main Table***
            dsFlds.Tables.Add("SAM_tECSAdv")
            ContDr = dsFlds.Tables("SAM_tECSAdv").NewRow
            ' The row exists before any column is added. DataTable gives existing rows DBNull for
            ' a new column, so each cell starts as DBNull, which is why readers go through
            ' FnChkDBNull.
            dsFlds.Tables("SAM_tECSAdv").Rows.Add(ContDr)
            With dsFlds.Tables("SAM_tECSAdv").Columns
                .Add("DPurpose", Type.GetType("System.String"))
                .Add("Purpose", Type.GetType("System.String"))
                .Add("FilePath", Type.GetType("System.String"))
            End With

            ''***Table for control properties***
            dsFlds.Tables.Add("TBLCONTROL")
            ContDr = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(ContDr)
            With dsFlds.Tables("TBLCONTROL").Columns
                .Add("BtnUpload", Type.GetType("System.String"))
                .Add("Grid_ECS", Type.GetType("System.String"))

            End With
            ''***Table for control defaultsettings***
            dsFlds.Tables.Add("TBLCONTROLDEF")
            ContDr = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(ContDr)
            With dsFlds.Tables("TBLCONTROLDEF").Columns
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))

            End With

            ''***--- ProcGenOMTable() ***-------Genenerated table for OM(Description in the procedure)***
            dsFlds.Tables.Add("TBLOMTASK")
            ContDr = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(ContDr)
            With dsFlds.Tables("TBLOMTASK").Columns
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With
            ''***********OM Datarow initialization ends here*******************
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the current control values into row 0 of each table. If a table has been emptied, it
    ''' first re-adds a row so that Rows(0) cannot fail. dsFlds must already exist from
    ''' FnInitDataset.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            Dim ContDr As DataRow
            Dim TaskGroupDR As DataRow
            Dim OMTaskDr As DataRow
            Dim ErrorDr As DataRow
            Dim ExpnseDr As DataRow
            Dim TtlDr As DataRow
            Dim VarDr As DataRow
            Dim TlFtDr As DataRow
            Dim StyleDr As DataRow
            Dim NavDr As DataRow
            Dim EvParamDr As DataRow
            Dim ChdrowMain As DataRow
            If dsFlds.Tables("SAM_tECSAdv").Rows.Count <= 0 Then
                ChdrowMain = dsFlds.Tables("SAM_tECSAdv").NewRow
                dsFlds.Tables("SAM_tECSAdv").Rows.Add(ChdrowMain)
            End If
            With dsFlds.Tables("SAM_tECSAdv").Rows(0)

                .Item("DPurpose") = DCBOPurpose.Text.ToString
                ' Needs an item selected in CBOPurpose. With none, SelectedItem is Nothing,
                ' reading Value throws NullReferenceException, and the Catch rethrows it.
                .Item("Purpose") = CBOPurpose.SelectedItem.Value.ToString

                .Item("FilePath") = Fil_ECS1.FileName.ToString
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                ContDr = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(ContDr)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' The grid is kept as one XML string in this cell. FnRetriveFromDs later reads it
                ' back into btnHidden.
                .Item("Grid_ECS") = ds.GetXml
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                TaskGroupDR = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(TaskGroupDR)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
                .Item("DisableAll") = HDNDisableAll.Value.ToString

            End With

            ''****************** OMTable ******************
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                OMTaskDr = dsFlds.Tables("TBLOMTASK").NewRow

                dsFlds.Tables("TBLOMTASK").Rows.Add(OMTaskDr)
            End If

            ' Runs after the table is guaranteed a row. FnClearDataset ends with the same call.
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function

    'This function is used to retrieve the values from the dataset to the UI. 03.04.2008
    Public Function FnRetriveFromDs()
        ' Reverses FnAssignToDataset: it fills the status spans, then pushes row 0 of each table
        ' back into the controls, re-adding rows that are missing. It finishes by letting
        ' FnGetOMTaskGroup apply TBLOMTASK.
        Try
            Dim ContDr As DataRow
            Dim TaskGroupDR As DataRow
            Dim LstCtlValue As Web.UI.WebControls.ListItemCollection
            Dim dsTemp2 As DataSet

            ' These spans are filled from FnRtnColValue before any table row is checked, so they
            ' do not depend on the rows below.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")

            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim OMTaskDr As DataRow
            Dim ExpnseDr As DataRow
            Dim TtlDr As DataRow
            Dim VarDr As DataRow
            Dim TlFtDr As DataRow
            Dim StyleDr As DataRow
            Dim NavDr As DataRow
            Dim EvParamDr As DataRow
            Dim ChdrowMain As DataRow

            If dsFlds.Tables("SAM_tECSAdv").Rows.Count <= 0 Then
                ChdrowMain = dsFlds.Tables("SAM_tECSAdv").NewRow
                dsFlds.Tables("SAM_tECSAdv").Rows.Add(ChdrowMain)
            End If
            With dsFlds.Tables("SAM_tECSAdv").Rows(0)
                'TextBox - not a key field.
                CBOPurpose.ClearSelection()
                ' ClearSelection comes first so that only one item ends up selected. If no item
                ' has the stored value, for example "" after FnClearDataset or DBNull passed
                ' through FnChkDBNull, FindByValue returns Nothing and setting Selected throws.
                CBOPurpose.Items.FindByValue(CType(FnChkDBNull(.Item("Purpose"), "String"), String)).Selected = True
                ' When FLAG was never set, the ViewState value is Nothing. VB compares Nothing as
                ' "", so "" <> "1" holds and the text is overwritten. When FLAG is "1", the text
                ' stays as the user left it.
                If ViewState("FLAG") <> "1" Then
                    DCBOPurpose.Text = CType(FnChkDBNull(.Item("DPurpose"), "String"), String)
                End If


            End With

            ''--- ProcUIPutDBChanges ---


            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                ContDr = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(ContDr)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                If ToolTxt.Value = vbNullString Then
                End If

                ' An empty or DBNull Grid_ECS leaves btnHidden unchanged, and the XML steps below
                ' are skipped.
                If FnChkDBNull(.Item("Grid_ECS"), "String") <> "" Then
                    btnHidden.Value = (FnChkDBNull(.Item("Grid_ECS"), "String"))

                    If ViewState("FLAG") <> "1" Then
                        ' Modified to avoid converting the existing string to dataset
                        '--- ProcUIPutDBChanges ---

                        btnHidden.Value = Replace(btnHidden.Value, "T00:00:00+05:30", "")


                        dsTemp2 = objTdll.FnXMLToDS(btnHidden.Value, "")

                        If ToolTxt.Value <> "A" And ToolTxt.Value <> "R" Then
                        End If
                    End If
                End If
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                TaskGroupDR = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(TaskGroupDR)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' A row freshly re-added above holds DBNull in every cell. FnChkDBNull turns that
                ' into a string before it reaches the hidden field.
                HDN_HDU_PK_ID.Value = CType(FnChkDBNull(.Item("HDU_PK_ID"), "String"), String)
                HDN_URL.Value = CType(FnChkDBNull(.Item("URL"), "String"), String)
                HdnDynTlBrChange.Value = CType(FnChkDBNull(.Item("DynTlBrChange"), "String"), String)
                HDNDisableAll.Value = CType(FnChkDBNull(.Item("DisableAll"), "String"), String)

            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                OMTaskDr = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(OMTaskDr)
            End If

            'This function is used to set the values in the Enable, visible, readonly attribute to the UI controls
            FnGetOMTaskGroup(dsFlds)


        Catch
            Throw
        End Try
    End Function

    Public Function FnClearParentFrmCtls()
        Try
            '*** Clearing the group box, grid, product master fields ***

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks the hidden fields and DCBOPurpose but leaves the CBOPurpose selection in place;
    ''' FnClearKeyCtls is the method that clears the selection.
    ''' </summary>
    Public Function FnClearCtls()
        Try
            '*** Clear the form fields ( header ,detail fields, and other controls ***
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""

            'TextBox - not a key field.
            DCBOPurpose.Text = ""

        Catch
            Throw
        End Try
    End Function

    Public Function FnClearParentFrmKeyCtls()
        Try
            '*** Clear the form fields ( header ,detail fields, and other controls ***

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Clears both the purpose text and the combo selection, so after this call, reading
    ''' CBOPurpose.SelectedItem in FnAssignToDataset finds Nothing.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try
            '       '*** Clear the form fields ( header ,detail fields, and other controls ***
            'TextBox - not a key field.
            DCBOPurpose.Text = ""
            CBOPurpose.ClearSelection()

        Catch
            Throw
        End Try
    End Function

    Public Function FnFocusToFirstCtl()
        Try
            '*** Set focus to the first enabled control in the form ****
            If IsChildPage = True Then

            Else

            End If

        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
            '*** Enable or Disable the controls in the group box, grid, product master fields ***

        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            '*** Enable or Disable the form fields ( header ,detail fields, and other controls ***

        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
            '*** Enable all the disabled buttons on the form

           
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
            '*** Enable or Disable the key ontrols in Header, Detail the form

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' CBOPurpose is the only control switched here. FnFocusToFirstKCtl reads its Enabled flag, so
    ''' this has to run before focus is set.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            '*** Enable or Disable the key controls in child grid, form
            CBOPurpose.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
            '*** Enable or Disable the key ontrols in Header, Detail the child grid

        Catch
            Throw
        End Try
    End Function


    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            '*** Enable or Disable the key controls in child grid, child grid details

        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
            '*** Enable or Disable the non key ontrols in Header, Detail the child grid

        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
            '*** Enable or Disable the non key controls in child grid, child grid details

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies one cell of row 0 into Hdnxml only when SetXml is True; False does nothing. A DBNull
    ''' cell, as on a freshly built row, cannot convert to String and throws.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                'Function to get values from dataset
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Writes "" rather than DBNull into the listed cells, re-adding rows where needed. Grid_ECS is
    ''' not among them and keeps its XML.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            Dim ContDr As DataRow
            Dim TaskGroupDR As DataRow
            Dim OMTaskDr As DataRow
            Dim ErrorDr As DataRow
            Dim ExpnseDr As DataRow
            Dim TtlDr As DataRow
            Dim VarDr As DataRow
            Dim TlFtDr As DataRow
            Dim StyleDr As DataRow
            Dim NavDr As DataRow
            Dim EvParamDr As DataRow
            Dim ChdrowMain As DataRow
            If dsFlds.Tables("SAM_tECSAdv").Rows.Count <= 0 Then
                ChdrowMain = dsFlds.Tables("SAM_tECSAdv").NewRow
                dsFlds.Tables("SAM_tECSAdv").Rows.Add(ChdrowMain)
            End If
            With dsFlds.Tables("SAM_tECSAdv").Rows(0)
                .Item("DPurpose") = ""
                .Item("Purpose") = ""

                .Item("FilePath") = ""
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                ContDr = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(ContDr)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("BtnUpload") = ""
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                TaskGroupDR = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(TaskGroupDR)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""

            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then

                OMTaskDr = dsFlds.Tables("TBLOMTASK").NewRow

                dsFlds.Tables("TBLOMTASK").Rows.Add(OMTaskDr)
            End If
            ProcClearOMTaskDS(dsFlds)


        Catch
            Throw
        End Try
    End Function


    'This function is coming from the webpages
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        ' Switches the form between key entry and non-key entry with one flag. Example:
        ' ShwNonKeyflds True on a non-child page enables parent non-key controls, disables parent
        ' key controls, disables CBOPurpose through FnEnableKeyCtls(False), then calls
        ' FnFocusToFirstCtl. On a child page, all four parent calls get False whatever the flag
        ' is.
        Try
            If IsChildPage = True Then
                '''' *** Calling Enable or disable function for header
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                '*** Calling Enable or disable function for details
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                '*** Calling Enable or disable function for header
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                '*** Calling Enable or disable function for details
                FnEnableParentFrmKeyCtls(Not (ShwNonKeyflds))
                FnEnableParentFrmSubKeyCtls(Not (ShwNonKeyflds))
            End If
            ' The page's own controls follow the flag on both child and non-child pages; only the
            ' parent calls above differ.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not (ShwNonKeyflds))
            FnEnableSubKeyCtls(Not (ShwNonKeyflds))

           

            ' Focus is set after the enable calls, so FnFocusToFirstKCtl sees CBOPurpose already
            ' enabled when ShwNonKeyflds is False.
            If IsSetFocus = True Then
                If ShwNonKeyflds = True Then
                    '*** Calling the Funtion to set focus to non key Fields
                    FnFocusToFirstCtl()
                Else
                    '*** Calling the Funtion to set focus to key Fields
                    FnFocusToFirstKCtl()
                End If
            End If


        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Both branches do the same thing: focus goes to CBOPurpose only while it is enabled, so a
    ''' disabled combo receives no focus.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            '*** Calling Focus to first key field function from library function
            If IsChildPage = True Then
                If CBOPurpose.Enabled = True Then
                    SetFocus("CBOPurpose")
                End If

            Else
                If CBOPurpose.Enabled = True Then
                    SetFocus("CBOPurpose")
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as FnDeleteValues, but the message goes to objOMan.FnSetToDB. aryScrVal takes
    ''' whatever array that call returns.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            Dim aryScrVal() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)   'Added string for DB synchronization
            aryScrVal = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(aryScrVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            '***Returning the revert value to the UI through aspx page***
            FnExecuteValues = aryScrVal(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs exactly the FnExecuteValues sequence, including the FnSetToDB call, then returns
    ''' element 0 of the reply.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            Dim aryScrVal() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)   'Added string for DB synchronization
            aryScrVal = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(aryScrVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            '***Returning the revert value to the UI through aspx page***
            FnPrintValues = aryScrVal(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Like the other action methods, but it also passes the originating control and event names to
    ''' FnCallFrmUIEvent.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            Dim aryScrVal(1) As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)   'Added string for DB synchronization
            aryScrVal = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride, False)
            objXmlMsg.FuncGetXMLString(aryScrVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = aryScrVal(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Does not call FnAssignToDataset, so it sends dsFlds as it stands rather than the current
    ''' control values.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            Dim aryScrVal(1) As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)   'Added string for DB synchronization
            aryScrVal = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(aryScrVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = aryScrVal(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits a pipe-separated task list. With FnName set, it builds one script call per task; for
    ''' example "A|B" with "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');". With
    ''' FnName empty, it dispatches each task to FnExeCuteServerTasks and returns strTmp unassigned.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim aryTmp() As String
            Dim intCtr As Integer
            Dim strTmp As String
            aryTmp = Split(Value, "|")
            For intCtr = 0 To aryTmp.Length - 1
                If FnName <> "" Then
                    strTmp = strTmp & FnName & "('" & aryTmp(intCtr) & "');"
                Else
                    FnExeCuteServerTasks(aryTmp(intCtr))
                End If
            Next
            Return strTmp
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads evTaskName into ViewState, then uses it twice: once to build startup script, once to
    ''' dispatch server tasks. The script is registered under one of two keys depending on IsFromPB,
    ''' so both variants can be registered in one request. A key already registered is not
    ''' registered again.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' A missing ViewState value is Nothing, which VB compares equal to "", so an absent
            ' task name skips all of the steps below.
            If ViewState("ScrTaskName") <> "" Then
                Dim strTemp As String
                strTemp = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", strTemp)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strTemp)
                End If
                ' The second pass with an empty function name runs each task on the server, after
                ' the browser script has been registered.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns a fixed DETAIL document with four Table entries, each mapping a page control name to
    ''' its caption text.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            FnXMLforCaption = "<DETAIL>   <Table>    <PageCtlName>BtnUpload</PageCtlName>    <PageCtlCaption>Upload</PageCtlCaption>  </Table>  <Table>    <PageCtlName>FilePath</PageCtlName>    <PageCtlCaption>FilePath</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>ECS Upload</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Purpose</PageCtlName>    <PageCtlCaption>Cycle ID</PageCtlCaption>  </Table></DETAIL>"
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Lowers the task name before matching it, so the match ignores case. Split never yields
    ''' Nothing, so ToLower gets a string for every task that FnSplitTaskGrp passes in.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Select Case TaskName.ToLower
        End Select
    End Function
End Class
