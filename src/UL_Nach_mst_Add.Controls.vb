' Moves the fields of a NACH mandate form between the page's web controls and the page's dsFlds
' DataSet, and clears, enables or focuses groups of those controls. FnInitDataset builds dsFlds
' with three named tables of one row each. FnAssignToDataset copies control values into row 0 of
' each table. FnRetriveFromDs copies them back into the controls and status labels. FnInitDataset
' has to run before either copy method on a fresh dsFlds, because both index the tables by name
' and a missing table makes Tables(name) return Nothing.
Imports System.Data
Imports System.Web.UI.WebControls
Imports TTDataAccess
Imports OM_CustInfo.AgentTypeDataObjects
Imports OM_CustInfo.AgentmyDataObjects
Partial Public Class UL_Nach_mst_Add
    Inherits System.Web.UI.Page

    Function FnInitDataset()
        Try
            ' Assigning a new DataSet drops whatever dsFlds held before, so calling this after the
            ' copy methods discards the values they stored.
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            ' The other methods look this table up by this exact literal name, so a rename has to
            ' be made everywhere at once.
            dsFlds.Tables.Add("Lon_tNachmandate")
            Dim DataRow As DataRow
            ' The row is added before any column exists. Each column added afterwards gives that
            ' row a DBNull value, so after init every table holds exactly one row whose fields are
            ' all DBNull.
            DataRow = dsFlds.Tables("Lon_tNachmandate").NewRow()
            dsFlds.Tables("Lon_tNachmandate").Rows.Add(DataRow)
            Dim objDC As DataColumnCollection
            objDC = dsFlds.Tables("Lon_tNachmandate").Columns
            With objDC
                ' Every column is typed String, so amounts, dates and list selections are stored
                ' as text, exactly as the controls give them, with no conversion or validation.
                .Add("BrID", System.Type.GetType("System.String"))
                .Add("AcctID", System.Type.GetType("System.String"))
                .Add("Uniqueid", System.Type.GetType("System.String"))
                .Add("CusName", System.Type.GetType("System.String"))
                .Add("Mandatedate", System.Type.GetType("System.String"))
                .Add("Sponcode", System.Type.GetType("System.String"))
                .Add("Utilicode", System.Type.GetType("System.String"))
                .Add("Nameofutility", System.Type.GetType("System.String"))
                .Add("Action", System.Type.GetType("System.String"))
                .Add("Actype", System.Type.GetType("System.String"))
                .Add("Debitamt", System.Type.GetType("System.String"))
                .Add("Maxamt", System.Type.GetType("System.String"))
                .Add("Legalacct", System.Type.GetType("System.String"))
                .Add("Nameofcus", System.Type.GetType("System.String"))
                .Add("Micr", System.Type.GetType("System.String"))
                .Add("Nbank", System.Type.GetType("System.String"))
                .Add("Frequency", System.Type.GetType("System.String"))
                .Add("Startdate", System.Type.GetType("System.String"))
                .Add("Strday", System.Type.GetType("System.String"))
                .Add("Strmonth", System.Type.GetType("System.String"))
                .Add("Stryear", System.Type.GetType("System.String"))
                .Add("Endday", System.Type.GetType("System.String"))
                .Add("Endmonth", System.Type.GetType("System.String"))
                .Add("Endyear", System.Type.GetType("System.String"))
                .Add("Cycle", System.Type.GetType("System.String"))
                .Add("endate", System.Type.GetType("System.String"))
                .Add("Cusinfo", System.Type.GetType("System.String"))
                .Add("Telephone", System.Type.GetType("System.String"))
                .Add("Mobileno", System.Type.GetType("System.String"))
                .Add("Emailid", System.Type.GetType("System.String"))
                .Add("Approve", System.Type.GetType("System.String"))
                .Add("Imagename", System.Type.GetType("System.String"))
                .Add("Status", System.Type.GetType("System.String"))
                .Add("excycleid", System.Type.GetType("System.String"))
            End With
            ' TBLCONTROLDEF carries the four hidden-field values, HDN_HDU_PK_ID, HDN_URL,
            ' HDNDynTlBrChange and HDNDisableAll, that the copy methods move in both directions.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            Dim objDRw2 As DataRow
            objDRw2 = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(objDRw2)
            Dim objDC2 As DataColumnCollection
            objDC2 = dsFlds.Tables("TBLCONTROLDEF").Columns
            With objDC2
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With
            'OMTask
            dsFlds.Tables.Add("TBLOMTASK")
            Dim objDRw4 As DataRow
            objDRw4 = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(objDRw4)
            Dim objDC4 As DataColumnCollection
            objDC4 = dsFlds.Tables("TBLOMTASK").Columns
            With objDC4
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
    End Function
    ''' <summary>
    ''' The reverse of FnRetriveFromDs, writing one control or hidden field into each mandate
    ''' column. Status is the only column it never writes.
    ''' </summary>
    Function FnAssignToDataset()
        Try
            ' This puts back a row if someone emptied the table, so Rows(0) below cannot go out of
            ' range. The table itself must already exist from FnInitDataset.
            If dsFlds.Tables("Lon_tNachmandate").Rows.Count <= 0 Then
                Dim dtrFlds As DataRow
                dtrFlds = dsFlds.Tables("Lon_tNachmandate").NewRow()
                dsFlds.Tables("Lon_tNachmandate").Rows.Add(dtrFlds)
            End If
            Dim objrowFlds As DataRow
            ' Only the first row is read or written. Any extra rows that were added elsewhere are
            ' ignored.
            objrowFlds = dsFlds.Tables("Lon_tNachmandate").Rows(0)
            objrowFlds.Item("BrID") = TXTBrID.Text.ToString
            objrowFlds.Item("AcctID") = TXTNACAcct.Text.ToString
            objrowFlds.Item("Uniqueid") = TXTunique.Text.ToString
            objrowFlds.Item("CusName") = TXTAgentName.Text.ToString
            objrowFlds.Item("Mandatedate") = TXTMandate.Text.ToString
            objrowFlds.Item("Sponcode") = TXTSponser.Text.ToString
            objrowFlds.Item("Utilicode") = TXTUtility.Text.ToString
            objrowFlds.Item("Nameofutility") = TXTNutility.Text.ToString
            objrowFlds.Item("Action") = TXTAction.Text.ToString
            ' Reading SelectedItem.Value needs a selected item. A list control with nothing
            ' selected returns Nothing from SelectedItem, and .Value then throws. The same holds
            ' for the seven date and cycle lists below.
            objrowFlds.Item("Actype") = CBOActype.SelectedItem.Value.ToString
            objrowFlds.Item("Debitamt") = TXTdebitamt.Text.ToString
            objrowFlds.Item("Maxamt") = TXTMaxamt.Text.ToString
            objrowFlds.Item("Legalacct") = TXTLegacct.Text.ToString
            objrowFlds.Item("Nameofcus") = TXTNacus.Text.ToString
            ' The Micr column is filled from TXTGlHeadID, and FnRetriveFromDs writes it back to
            ' the same control, so the two directions match.
            objrowFlds.Item("Micr") = TXTGlHeadID.Text.ToString
            objrowFlds.Item("Nbank") = TXTBname.Text.ToString
            objrowFlds.Item("Frequency") = TXTFre.Text.ToString
            objrowFlds.Item("Startdate") = TXTStart.Text.ToString
            ' Start and end dates are stored twice: as free text in Startdate and endate, and as
            ' separate day, month and year selections.
            objrowFlds.Item("Strday") = TTDSday.SelectedItem.Value.ToString
            objrowFlds.Item("Strmonth") = TTDSMonth.SelectedItem.Value.ToString
            objrowFlds.Item("Stryear") = TTDSYear.SelectedItem.Value.ToString
            objrowFlds.Item("Endday") = TTDEday.SelectedItem.Value.ToString
            objrowFlds.Item("Endmonth") = TTDEmonth.SelectedItem.Value.ToString
            objrowFlds.Item("Endyear") = TTDEyear.SelectedItem.Value.ToString
            objrowFlds.Item("Cycle") = TTDCycle.SelectedItem.Value.ToString
            objrowFlds.Item("endate") = TXTEnd.Text.ToString
            objrowFlds.Item("Cusinfo") = TXTCustadd.Text.ToString
            objrowFlds.Item("Telephone") = TXTTelephone.Text.ToString
            objrowFlds.Item("Mobileno") = TXTMobileno.Text.ToString
            objrowFlds.Item("Emailid") = TXTEmail.Text.ToString
            objrowFlds.Item("Approve") = TxtApprove.Text.ToString
            objrowFlds.Item("Imagename") = TXTImage.Text.ToString
            ' FnRetriveFromDs loads excycleid from the Cycle column. So after a load and save,
            ' excycleid holds the cycle as it was loaded, while Cycle holds whatever TTDCycle
            ' shows now.
            objrowFlds.Item("excycleid") = excycleid.Value.ToString
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim dtrControl As DataRow
                dtrControl = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dtrControl)
            End If
            Dim objRow As DataRow
            objRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ' The hidden values are saved so they can be restored into the same hidden fields by
            ' FnRetriveFromDs.
            objRow.Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
            objRow.Item("URL") = HDN_URL.Value.ToString
            objRow.Item("DynTlBrChange") = HDNDynTlBrChange.Value.ToString
            objRow.Item("DisableAll") = HDNDisableAll.Value.ToString
            ' This guarantees a task row before the whole DataSet is handed to ProcClearOMTaskDS
            ' as the last step.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim TaskRow As DataRow
                TaskRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(TaskRow)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' This fills the status labels first, then copies row 0 of each table back into the same
    ''' controls that FnAssignToDataset reads.
    ''' </summary>
    Function FnRetriveFromDs()
        Try
            ' These four labels are set before any row checks, from FnRtnColValue rather than from
            ' the mandate row, so they are filled even when the mandate table is empty.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            ' If the table was emptied, a blank row is added, so the controls below are loaded
            ' from DBNull values instead of failing on Rows(0).
            If dsFlds.Tables("Lon_tNachmandate").Rows.Count <= 0 Then
                Dim DataRow As DataRow
                DataRow = dsFlds.Tables("Lon_tNachmandate").NewRow()
                dsFlds.Tables("Lon_tNachmandate").Rows.Add(DataRow)
            End If
            Dim objRow As DataRow
            objRow = dsFlds.Tables("Lon_tNachmandate").Rows(0)

            ' Right after FnInitDataset, every field here is DBNull. Each value passes through
            ' FnChkDBNull with the type name "String" before it reaches a Text property.
            TXTBrID.Text = FnChkDBNull(objRow("BrID"), "String")
            TXTNACAcct.Text = FnChkDBNull(objRow("AcctID"), "String")
            TXTunique.Text = FnChkDBNull(objRow("Uniqueid"), "String")
            TXTAgentName.Text = FnChkDBNull(objRow("CusName"), "String")
            TXTMandate.Text = FnChkDBNull(objRow("Mandatedate"), "String")
            TXTSponser.Text = FnChkDBNull(objRow("Sponcode"), "String")
            TXTUtility.Text = FnChkDBNull(objRow("Utilicode"), "String")
            TXTNutility.Text = FnChkDBNull(objRow("Nameofutility"), "String")
            TXTAction.Text = FnChkDBNull(objRow("Action"), "String")
            ' Setting Text on a list control selects the item whose Value matches. When the list
            ' has items, a stored value with no matching item raises an exception.
            CBOActype.Text = FnChkDBNull(objRow("Actype"), "String")
            TXTdebitamt.Text = FnChkDBNull(objRow("Debitamt"), "String")
            TXTMaxamt.Text = FnChkDBNull(objRow("Maxamt"), "String")
            TXTLegacct.Text = FnChkDBNull(objRow("Legalacct"), "String")
            TXTNacus.Text = FnChkDBNull(objRow("Nameofcus"), "String")
            TXTGlHeadID.Text = FnChkDBNull(objRow("Micr"), "String")
            TXTBname.Text = FnChkDBNull(objRow("Nbank"), "String")
            TXTFre.Text = FnChkDBNull(objRow("Frequency"), "String")
            TXTStart.Text = FnChkDBNull(objRow("Startdate"), "String")
            ' Each date or cycle list has its old selection cleared before the stored value is
            ' selected, so only the loaded item stays selected.
            TTDSday.ClearSelection()
            TTDSday.Text = FnChkDBNull(objRow("Strday"), "String")
            TTDSMonth.ClearSelection()
            TTDSMonth.Text = FnChkDBNull(objRow("Strmonth"), "String")
            TTDSYear.ClearSelection()
            TTDSYear.Text = FnChkDBNull(objRow("Stryear"), "String")
            TTDEday.ClearSelection()
            TTDEday.Text = FnChkDBNull(objRow("Endday"), "String")
            TTDEmonth.ClearSelection()
            TTDEmonth.Text = FnChkDBNull(objRow("Endmonth"), "String")
            TTDEyear.ClearSelection()
            TTDEyear.Text = FnChkDBNull(objRow("Endyear"), "String")
            TTDCycle.ClearSelection()
            TTDCycle.Text = FnChkDBNull(objRow("Cycle"), "String")
            TXTEnd.Text = FnChkDBNull(objRow("endate"), "String")
            TXTCustadd.Text = FnChkDBNull(objRow("Cusinfo"), "String")
            TXTTelephone.Text = FnChkDBNull(objRow("Telephone"), "String")
            TXTMobileno.Text = FnChkDBNull(objRow("Mobileno"), "String")
            TXTEmail.Text = FnChkDBNull(objRow("Emailid"), "String")
            TXTImage.Text = FnChkDBNull(objRow("Imagename"), "String")
            TxtApprove.Text = FnChkDBNull(objRow("Approve"), "String")
            ' This is loaded from Cycle, not from the excycleid column, so the hidden field starts
            ' out equal to the cycle now shown in TTDCycle.
            excycleid.Value = FnChkDBNull(objRow("Cycle"), "String")
            ' This gets the same empty-table guard as the mandate table, so restoring the hidden
            ' fields never indexes a missing row.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim objDRw2 As DataRow
                objDRw2 = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(objDRw2)
            End If
            Dim objRow2 As DataRow
            objRow2 = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ' Writing the hidden fields back carries these values across postbacks together with
            ' the form data.
            HDN_HDU_PK_ID.Value = FnChkDBNull(objRow2("HDU_PK_ID"), "String")
            HDN_URL.Value = FnChkDBNull(objRow2("URL"), "String")
            HDNDynTlBrChange.Value = FnChkDBNull(objRow2("DynTlBrChange"), "String")
            HDNDisableAll.Value = FnChkDBNull(objRow2("DisableAll"), "String")
            ' A task row is guaranteed before dsFlds goes to FnGetOMTaskGroup, which is the last
            ' step of the load.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim TaskRow As DataRow
                TaskRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(TaskRow)
            End If
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' The body is empty, so calling this has no effect apart from returning Nothing.
    ''' </summary>
    Function FnClearParentFrmCtls()
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This resets the data-entry controls and all four hidden fields. It also clears lists and
    ''' text boxes that have no column in dsFlds, such as CBOAgentStatus, CBOTDSSECTION and
    ''' TXTREGNO.
    ''' </summary>
    Function FnClearCtls()
        Try
            TXTAgentName.Text = ""
            CBOAgentStatus.ClearSelection()
            CBONatrserv.ClearSelection()
            TXTTelephone.Text = ""
            TXTMobileno.Text = ""
            ' Once the hidden fields are cleared, the next FnAssignToDataset stores empty strings
            ' in TBLCONTROLDEF.
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HDNDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
            TXTNACAcct.Text = ""
            TXTunique.Text = ""
            TTDMandate.Text = ""
            TXTMandate.Text = ""
            TXTStart.Text = ""
            TTDSday.ClearSelection()
            TTDSMonth.ClearSelection()
            TTDSYear.ClearSelection()
            TTDEday.ClearSelection()
            TTDEmonth.ClearSelection()
            TTDEyear.ClearSelection()
            TTDCycle.ClearSelection()
            ' TXTBrID, DTXTBrID and TxtApprove are not cleared here. A following FnAssignToDataset
            ' keeps the branch and approve values that were on the form.
            TXTEnd.Text = ""
            TXTCustadd.Text = ""
            TXTSponser.Text = ""
            TXTUtility.Text = ""
            TXTNutility.Text = ""
            CBOTDSSECTION.ClearSelection()
            TXTImage.Text = ""
            TXTELIGOV.Text = ""
            TXTELIPERC.Text = ""
            TXTPERC.Text = ""
            TXTREGNO.Text = ""
            TXTGlHeadID.Text = ""
            CBOEligible.ClearSelection()
            CBOActype.ClearSelection()
            excycleid.Value = ""
            TXTAction.Text = ""
            TXTdebitamt.Text = ""
            TXTMaxamt.Text = ""
            TXTLegacct.Text = ""
            TXTNacus.Text = ""
            TXTBname.Text = ""
            TXTFre.Text = ""

            TXTEmail.Text = ""
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The body is empty, so callers get no effect.
    ''' </summary>
    Function FnClearParentFrmKeyCtls()
        Try

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' This clears the branch fields and most mandate fields. It leaves the hidden fields, the
    ''' phone numbers and the non-date lists alone, unlike FnClearCtls.
    ''' </summary>
    Function FnClearKeyCtls()
        Try

            ' DTXTBrID is cleared only here. FnClearCtls does not touch it.
            DTXTBrID.Text = ""
            TXTBrID.Text = ""
            TXTNACAcct.Text = ""
            TXTunique.Text = ""
            TTDMandate.Text = ""
            TXTMandate.Text = ""
            TXTStart.Text = ""
            TTDSday.ClearSelection()
            TTDSMonth.ClearSelection()
            TTDSYear.ClearSelection()
            TTDEday.ClearSelection()
            TTDEmonth.ClearSelection()
            TTDEyear.ClearSelection()
            TTDCycle.ClearSelection()
            TXTEnd.Text = ""
            TXTCustadd.Text = ""
            TXTSponser.Text = ""
            TXTUtility.Text = ""
            TXTNutility.Text = ""
            TXTAction.Text = ""
            TXTdebitamt.Text = ""
            TXTMaxamt.Text = ""
            TXTLegacct.Text = ""
            TXTNacus.Text = ""
            TXTBname.Text = ""
            TXTFre.Text = ""
            ' TxtApprove is cleared by neither clear method, so its value survives both.
            TXTEmail.Text = ""
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Both branches do the same thing. Focus goes to TXTNACAcct whatever IsChildPage is, but only
    ''' when that text box is enabled; otherwise no focus is set.
    ''' </summary>
    Function FnFocusToFirstCtl()
        Try
            If IsChildPage = True Then
                If TXTNACAcct.Enabled = True Then
                    SetFocus(TXTNACAcct.ClientID)
                End If
            Else
                If TXTNACAcct.Enabled = True Then
                    SetFocus(TXTNACAcct.ClientID)
                End If
            End If

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The body is empty, so the Enabled argument has no effect.
    ''' </summary>
    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' This applies one Enabled flag to most entry controls. TXTBrID, TXTunique and TxtApprove are
    ''' left out, so their state comes only from other methods.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try


            ' TXTNACAcct is also switched by FnEnableKeyCtls, so its final state depends on which
            ' method runs last.
            TXTNACAcct.Enabled = Enabled
            CBOEligible.Enabled = Enabled
            CBOAgentStatus.Enabled = Enabled
            CBONatrserv.Enabled = Enabled
            TXTTelephone.Enabled = Enabled
            TXTMobileno.Enabled = Enabled
            TXTMandate.Enabled = Enabled
            TXTStart.Enabled = Enabled
            TTDSday.Enabled = Enabled
            TTDSMonth.Enabled = Enabled
            TTDSYear.Enabled = Enabled
            TTDEday.Enabled = Enabled
            TTDEmonth.Enabled = Enabled
            TTDEyear.Enabled = Enabled
            TTDCycle.Enabled = Enabled
            TXTEnd.Enabled = Enabled
            TXTCustadd.Enabled = Enabled
            TXTUtility.Enabled = Enabled
            TXTNutility.Enabled = Enabled
            TXTSponser.Enabled = Enabled
            CBOTDSSECTION.Enabled = Enabled
            CBOActype.Enabled = Enabled
            TXTImage.Enabled = Enabled
            TXTELIGOV.Enabled = Enabled
            TXTELIPERC.Enabled = Enabled
            TXTPERC.Enabled = Enabled
            TXTREGNO.Enabled = Enabled
            TXTGlHeadID.Enabled = Enabled
            TXTAction.Enabled = Enabled
            TXTdebitamt.Enabled = Enabled
            TXTMaxamt.Enabled = Enabled
            TXTLegacct.Enabled = Enabled
            TXTNacus.Enabled = Enabled
            TXTBname.Enabled = Enabled
            TXTFre.Enabled = Enabled
            TXTEmail.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' This switches only the debit amount and the cycle list. For example, FnEnableCtls(False)
    ''' followed by FnEnableCtlsTwo(True) leaves just these two editable.
    ''' </summary>
    Function FnEnableCtlsTwo(ByVal Enabled As Boolean)
        Try
            TXTdebitamt.Enabled = Enabled
            TTDCycle.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Like the other empty enable methods, this ignores its argument.
    ''' </summary>
    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' There are no button controls here, so the Enabled flag changes nothing.
    ''' </summary>
    Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The body is empty, and key controls of a parent form are not touched.
    ''' </summary>
    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' This switches TXTAcctID, although the AcctID column is read from and written to TXTNACAcct,
    ''' which is also switched here.
    ''' </summary>
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTBrID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
            TXTNACAcct.Enabled = Enabled
            TXTunique.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The body is empty, so the Enabled argument is ignored.
    ''' </summary>
    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The two finder controls take a Disabled flag, the reverse of Enabled, and their CSS class is
    ''' swapped to match.
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled
            ' Each Class attribute is removed before exactly one of "find" or "finddisabled" is
            ' added, so a control never shows the class of the other state.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            If Enabled = True Then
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
End Class
