' The code keeps a one-row-per-table DataSet, dsFlds, in step with the page's leave-fare entry
' controls. FnInitDataset builds the four tables EMPLFC, TBLCONTROL, TBLCONTROLDEF and TBLOMTASK.
' FnAssignToDataset copies control values into row 0 of each table, and FnRetriveFromDs copies
' them back out to the controls. FnClearDataset blanks the stored values, while the FnClear and
' FnEnable functions reset or toggle the controls themselves. The other methods look tables up by
' name and read Rows(0), so dsFlds must hold these tables before any of them runs.
Imports System
Imports System.Xml
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports System.Web.Security
Imports TTDataAccess.TTDataAccessBaseClass
Imports System.Web.Mail
Imports WELNONO.PROCBASECLS
Imports System.Collections.Generic
Imports System.Data
Imports CustInfo_Presentation.Utility



Partial Public Class UL_LFC_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Builds a new dsFlds, replacing any earlier one, so each of the four tables ends up with
    ''' exactly one row. It must run before FnAssignToDataset, FnRetriveFromDs, FnClearDataset or
    ''' FnGetOrSetAddDet, which all index dsFlds.Tables by name.
    ''' </summary>
    Function FnInitDataset() ' Extra Xml Fields

        Try
            Dim ldrowEmp As DataRow
            Dim ldrowControl As DataRow
            Dim ldrowControlDef As DataRow
            Dim ldCols As DataColumnCollection
            '-----------------------------------------------------------------------------------------------------------
            dsFlds = New DataSet()
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("EMPLFC")
            ' The row is added before the columns exist. Each column added afterwards gives this
            ' existing row DBNull as its value, so a freshly built row holds DBNull everywhere
            ' until FnAssignToDataset or FnClearDataset fills it.
            ldrowEmp = dsFlds.Tables("EMPLFC").NewRow()
            dsFlds.Tables("EMPLFC").Rows.Add(ldrowEmp)
            ldCols = dsFlds.Tables("EMPLFC").Columns

            With ldCols
                .Add("DEmpNo", Type.GetType("System.String"))
                .Add("EmpNo", Type.GetType("System.String"))
                .Add("BranchID", Type.GetType("System.String"))
                .Add("BenefitID", Type.GetType("System.String"))
                .Add("LFCTyp", Type.GetType("System.String"))
                ' Dates are kept as String columns, so the date controls' text is stored exactly
                ' as entered and is not parsed here.
                .Add("LFCSancDt", Type.GetType("System.String"))
                .Add("LFCBlk", Type.GetType("System.String"))
                .Add("LFCBlkStDt", Type.GetType("System.String"))
                .Add("LFCBlkEndDt", Type.GetType("System.String"))
                .Add("LFCWthFam", Type.GetType("System.String"))
                .Add("LFCTotMem", Type.GetType("System.String"))
                ' LTAAmt and LFCAdv are the only Double columns in EMPLFC. Writing an empty string
                ' to them would fail the type conversion, which is why FnClearDataset writes 0 to
                ' them.
                .Add("LTAAmt", Type.GetType("System.Double"))
                .Add("LFCDomicPla", Type.GetType("System.String"))
                .Add("LFCFrmPlc", Type.GetType("System.String"))
                .Add("LFCToPlc", Type.GetType("System.String"))
                .Add("LFCFrmDt", Type.GetType("System.String"))
                .Add("LFCToDt", Type.GetType("System.String"))
                .Add("LFCAdv", Type.GetType("System.Double"))
                .Add("LFCSurrDay", Type.GetType("System.String"))
                .Add("LFCSurrDt", Type.GetType("System.String"))
                .Add("LFCSurrLEvTyp", Type.GetType("System.String"))
                .Add("LFCLevFrmDt", Type.GetType("System.String"))
                .Add("LFCLevToDt", Type.GetType("System.String"))
                .Add("LFCCarryDt", Type.GetType("System.String"))
                .Add("Balance", Type.GetType("System.String"))
                .Add("CurBaln", Type.GetType("System.String"))
            End With

            ' TBLCONTROL keeps a second BranchID next to DBranchID. Both BranchID columns are
            ' filled from the same TXTBranchID box.
            dsFlds.Tables.Add("TBLCONTROL")
            ldrowControl = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(ldrowControl)
            ldCols = dsFlds.Tables("TBLCONTROL").Columns

            With ldCols
                .Add("DBranchID", Type.GetType("System.String"))
                .Add("BranchID", Type.GetType("System.String"))
            End With

            ' TBLCONTROLDEF mirrors the four hidden fields HDN_HDU_PK_ID, HDN_URL,
            ' HdnDynTlBrChange and HDNDisableAll.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            ldrowControlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(ldrowControlDef)
            ldCols = dsFlds.Tables("TBLCONTROLDEF").Columns

            With ldCols
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With

            ' TBLOMTASK gets its single row but no values here. The whole DataSet is later handed
            ' to ProcClearOMTaskDS and FnGetOMTaskGroup, which work with this table.
            dsFlds.Tables.Add("TBLOMTASK")
            ldrowControlDef = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(ldrowControlDef)
            ldCols = dsFlds.Tables("TBLOMTASK").Columns

            With ldCols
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
    ''' Copies the current control values into row 0 of each table in dsFlds. It is the reverse of
    ''' FnRetriveFromDs, so a column added to one should be added to the other, and also to
    ''' FnInitDataset and FnClearDataset.
    ''' </summary>
    Function FnAssignToDataset()
        Try
            '-----------------------------------------------------------------------------------------------------------

            Dim ldrowEmp As DataRow
            Dim ldrowControl As DataRow
            Dim ldrowControlDef As DataRow

            ' Adds an empty row only when the table has none, so the Rows(0) lookup below cannot
            ' go out of range. A table that already has one row is overwritten in place, not
            ' appended to.
            If dsFlds.Tables("EMPLFC").Rows.Count <= 0 Then
                ldrowEmp = dsFlds.Tables("EMPLFC").NewRow()
                dsFlds.Tables("EMPLFC").Rows.Add(ldrowEmp)
            End If

            With dsFlds.Tables("EMPLFC").Rows(0)
                .Item("DEmpNo") = DTXTEmpNo.Text.ToString
                .Item("EmpNo") = CType(TXTEmpNo, TextBox).Text.ToString
                .Item("BranchID") = CType(TXTBranchID, TextBox).Text.ToString
                .Item("BenefitID") = CType(TXTBenefitID, TextBox).Text.ToString
                ' SelectedItem is Nothing when a drop-down has no selection, so each of the five
                ' drop-downs read here must have an item selected before this runs.
                .Item("LFCTyp") = CBOLFCTyp.SelectedItem.Value.ToString
                .Item("LFCSancDt") = TTDLFCSancDt.Text.ToString
                .Item("LFCBlk") = CBOLFCBlk.SelectedItem.Value.ToString
                .Item("LFCBlkStDt") = TTDLFCBlkStDt.Text.ToString
                .Item("LFCBlkEndDt") = TTDLFCBlkEndDt.Text.ToString
                .Item("LFCWthFam") = CBOLFCWthFam.SelectedItem.Value.ToString
                .Item("LFCTotMem") = CType(TXTLFCTotMem, TextBox).Text.ToString
                ' NumericValue is stored straight into the Double column, while every other field
                ' is stored as text.
                .Item("LTAAmt") = TTCLTAAmt.NumericValue
                .Item("LFCDomicPla") = CBOLFCDomicPla.SelectedItem.Value.ToString
                .Item("LFCFrmPlc") = CType(TXTLFCFrmPlc, TextBox).Text.ToString
                .Item("LFCToPlc") = CType(TXTLFCToPlc, TextBox).Text.ToString
                .Item("LFCFrmDt") = TTDLFCFrmDt.Text.ToString
                .Item("LFCToDt") = TTDLFCToDt.Text.ToString
                .Item("LFCAdv") = TTCLFCAdv.NumericValue
                .Item("LFCSurrDay") = CType(TXTLFCSurrDay, TextBox).Text.ToString
                .Item("LFCSurrDt") = TTDLFCSurrDt.Text.ToString
                .Item("LFCSurrLEvTyp") = CBOLFCSurrLEvTyp.SelectedItem.Value.ToString
                .Item("LFCLevFrmDt") = TTDLFCLevFrmDt.Text.ToString
                .Item("LFCLevToDt") = TTDLFCLevToDt.Text.ToString
                .Item("LFCCarryDt") = TTDLFCCarryDt.Text.ToString
                .Item("Balance") = CType(TXTBalance, TextBox).Text.ToString
                .Item("CurBaln") = CType(TXTCurBalan, TextBox).Text.ToString
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                ldrowControl = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(ldrowControl)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("DBranchID") = DTXTBranchID.Text.ToString
                ' This is the same box that filled EMPLFC.BranchID above, so after this call both
                ' tables hold the same branch value.
                .Item("BranchID") = CType(TXTBranchID, TextBox).Text.ToString
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                ldrowControlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(ldrowControlDef)
            End If
            ' HDN_HDU_PK_ID
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' Hidden field values are copied across so they can be restored into the page by
                ' FnRetriveFromDs.
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
                .Item("DisableAll") = HDNDisableAll.Value.ToString
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                ldrowControlDef = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(ldrowControlDef)
            End If

            ' Called only after TBLOMTASK is sure to have a row, so ProcClearOMTaskDS always
            ' receives a DataSet whose four tables each have row 0.
            ProcClearOMTaskDS(dsFlds)
            '-----------------------------------------------------------------------------------------------------------
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fills the page controls from row 0 of each table in dsFlds, first adding an empty row to any
    ''' table that has none. It is the reverse of FnAssignToDataset.
    ''' </summary>
    Function FnRetriveFromDs()
        Try
            '-----------------------------------------------------------------------------------------------------------

            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim ldrowEmp As DataRow
            Dim ldrowControl As DataRow
            Dim ldrowControlDef As DataRow

            If dsFlds.Tables("EMPLFC").Rows.Count <= 0 Then
                ldrowEmp = dsFlds.Tables("EMPLFC").NewRow()
                dsFlds.Tables("EMPLFC").Rows.Add(ldrowEmp)
            End If

            With dsFlds.Tables("EMPLFC").Rows(0)
                ' Values are read through FnChkDBNull with a type name rather than cast directly,
                ' because a row built by FnInitDataset holds DBNull in every column until it is
                ' assigned.
                DTXTEmpNo.Text = FnChkDBNull(.Item("DEmpNo"), "String")
                CType(TXTEmpNo, TextBox).Text = FnChkDBNull(.Item("EmpNo"), "String")
                CType(TXTBranchID, TextBox).Text = FnChkDBNull(.Item("BranchID"), "String")
                CType(TXTBenefitID, TextBox).Text = FnChkDBNull(.Item("BenefitID"), "String")
                CBOLFCTyp.ClearSelection()
                ' ClearSelection runs first so that only one item ends up selected. FindByValue
                ' returns Nothing when the stored value matches no list item, so the stored value
                ' must be present in the list for the Selected assignment to succeed.
                CBOLFCTyp.Items.FindByValue(FnChkDBNull(.Item("LFCTyp"), "String")).Selected = True
                TTDLFCSancDt.Text = FnChkDBNull(.Item("LFCSancDt"), "String")
                CBOLFCBlk.ClearSelection()
                CBOLFCBlk.Items.FindByValue(FnChkDBNull(.Item("LFCBlk"), "String")).Selected = True
                TTDLFCBlkStDt.Text = FnChkDBNull(.Item("LFCBlkStDt"), "String")
                TTDLFCBlkEndDt.Text = FnChkDBNull(.Item("LFCBlkEndDt"), "String")
                CBOLFCWthFam.ClearSelection()
                CBOLFCWthFam.Items.FindByValue(FnChkDBNull(.Item("LFCWthFam"), "String")).Selected = True
                CType(TXTLFCTotMem, TextBox).Text = FnChkDBNull(.Item("LFCTotMem"), "String")
                ' The amount was stored through NumericValue but is read back as plain text
                ' through a TextBox cast, so TTCLTAAmt and TTCLFCAdv must be TextBox-derived
                ' controls.
                CType(TTCLTAAmt, TextBox).Text = FnChkDBNull(.Item("LTAAmt"), "Double")
                CBOLFCDomicPla.ClearSelection()
                CBOLFCDomicPla.Items.FindByValue(FnChkDBNull(.Item("LFCDomicPla"), "String")).Selected = True
                CType(TXTLFCFrmPlc, TextBox).Text = FnChkDBNull(.Item("LFCFrmPlc"), "String")
                CType(TXTLFCToPlc, TextBox).Text = FnChkDBNull(.Item("LFCToPlc"), "String")
                TTDLFCFrmDt.Text = FnChkDBNull(.Item("LFCFrmDt"), "String")
                TTDLFCToDt.Text = FnChkDBNull(.Item("LFCToDt"), "String")
                CType(TTCLFCAdv, TextBox).Text = FnChkDBNull(.Item("LFCAdv"), "Double")
                CType(TXTLFCSurrDay, TextBox).Text = FnChkDBNull(.Item("LFCSurrDay"), "String")
                TTDLFCSurrDt.Text = FnChkDBNull(.Item("LFCSurrDt"), "String")
                CBOLFCSurrLEvTyp.ClearSelection()
                CBOLFCSurrLEvTyp.Items.FindByValue(FnChkDBNull(.Item("LFCSurrLEvTyp"), "String")).Selected = True
                TTDLFCLevFrmDt.Text = FnChkDBNull(.Item("LFCLevFrmDt"), "String")
                TTDLFCLevToDt.Text = FnChkDBNull(.Item("LFCLevToDt"), "String")
                TTDLFCCarryDt.Text = FnChkDBNull(.Item("LFCCarryDt"), "String")
                CType(TXTBalance, TextBox).Text = FnChkDBNull(.Item("Balance"), "String")
                CType(TXTCurBalan, TextBox).Text = FnChkDBNull(.Item("CurBaln"), "String")
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                ldrowControl = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(ldrowControl)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                DTXTBranchID.Text = FnChkDBNull(.Item("DBranchID"), "String")
                ' TXTBranchID was already set from EMPLFC above and is overwritten here, so
                ' TBLCONTROL wins. For example, EMPLFC.BranchID "B1" and TBLCONTROL.BranchID "B2"
                ' leave "B2" in the box.
                CType(TXTBranchID, TextBox).Text = FnChkDBNull(.Item("BranchID"), "String")
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                ldrowControlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(ldrowControlDef)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' HDN_HDU_PK_ID
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                ldrowControlDef = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(ldrowControlDef)
            End If

            ' Runs last, after every table has row 0 and all controls are filled.
            FnGetOMTaskGroup(dsFlds)
            '-----------------------------------------------------------------------------------------------------------
        Catch
            Throw
        End Try
    End Function

    Function FnClearParentFrmCtls()
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Resets the non-key entry controls and the four hidden fields. TXTEmpNo, TXTBranchID,
    ''' TXTBenefitID and their DTXT display boxes keep their values. Drop-downs lose their selection
    ''' rather than being emptied, and the dataset is left unchanged; FnClearDataset does that part.
    ''' </summary>
    Function FnClearCtls()
        Try
            'Add all the Controls which you want to clear other then Key Controls
            CBOLFCTyp.ClearSelection()
            TTDLFCSancDt.Text = ""
            CBOLFCBlk.ClearSelection()
            TTDLFCBlkStDt.Text = ""
            TTDLFCBlkEndDt.Text = ""
            CBOLFCWthFam.ClearSelection()
            CType(TXTLFCTotMem, TextBox).Text = ""
            CType(TTCLTAAmt, TextBox).Text = ""
            CBOLFCDomicPla.ClearSelection()
            CType(TXTLFCFrmPlc, TextBox).Text = ""
            CType(TXTLFCToPlc, TextBox).Text = ""
            TTDLFCFrmDt.Text = ""
            TTDLFCToDt.Text = ""
            CType(TTCLFCAdv, TextBox).Text = ""
            CType(TXTLFCSurrDay, TextBox).Text = ""
            TTDLFCSurrDt.Text = ""
            CBOLFCSurrLEvTyp.ClearSelection()
            TTDLFCLevFrmDt.Text = ""
            TTDLFCLevToDt.Text = ""
            TTDLFCCarryDt.Text = ""
            CType(TXTBalance, TextBox).Text = ""
            CType(TXTCurBalan, TextBox).Text = ""
            ' The hidden fields are cleared as well, so a later FnAssignToDataset call writes
            ' empty strings into TBLCONTROLDEF.
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch
            Throw
        End Try
    End Function

    Function FnClearParentFrmKeyCtls()
        Try
        Catch
            Throw
        End Try
    End Function

    Function FnClearKeyCtls()
        Try
        Catch
            Throw
        End Try
    End Function

    Function FnFocusToFirstCtl()
        Try
            If Me.IsChildPage Then
            Else
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
            '  Add here all the Controls which needs to be enabled under key group of parent page
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets Enabled on the non-key entry controls. CBOLFCSurrLEvTyp is absent from this list, and
    ''' TTDLFCSurrDt is also set by FnEnableKeyCtls. Whichever of the two methods runs later decides
    ''' TTDLFCSurrDt's state.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            '-----------------------------------------------------------------------------------------------------------
            'Add all the Controls which needs to be enabled by default

            CBOLFCTyp.Enabled = Enabled
            TTDLFCSancDt.Enabled = Enabled
            CBOLFCBlk.Enabled = Enabled
            TTDLFCBlkStDt.Enabled = Enabled
            TTDLFCBlkEndDt.Enabled = Enabled
            CBOLFCWthFam.Enabled = Enabled
            CType(TXTLFCTotMem, WebControl).Enabled = Enabled
            CType(TTCLTAAmt, WebControl).Enabled = Enabled
            CBOLFCDomicPla.Enabled = Enabled
            CType(TXTLFCFrmPlc, WebControl).Enabled = Enabled
            CType(TXTLFCToPlc, WebControl).Enabled = Enabled
            TTDLFCFrmDt.Enabled = Enabled
            TTDLFCToDt.Enabled = Enabled
            CType(TTCLFCAdv, WebControl).Enabled = Enabled
            CType(TXTLFCSurrDay, WebControl).Enabled = Enabled
            TTDLFCSurrDt.Enabled = Enabled
            TTDLFCLevFrmDt.Enabled = Enabled
            TTDLFCLevToDt.Enabled = Enabled
            TTDLFCCarryDt.Enabled = Enabled
            CType(TXTBalance, WebControl).Enabled = Enabled
            CType(TXTCurBalan, WebControl).Enabled = Enabled
            '-----------------------------------------------------------------------------------------------------------

        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
            '  Add here all the Buttons which needs to be enabled under key group of parent page
        Catch
            Throw
        End Try
    End Function

    Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
            ' Add here all the Buttons which needs to be enabled under key group of this page
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
            '  Add here all the Controls which needs to be enabled under key group of parent page
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Toggles the key controls together with TTDLFCSurrDt and CBOLFCSurrLEvTyp. For example,
    ''' FnEnableCtls(True) followed by FnEnableKeyCtls(False) leaves TTDLFCSurrDt disabled.
    ''' </summary>
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            CType(TXTEmpNo, WebControl).Enabled = Enabled
            CType(TXTBranchID, WebControl).Enabled = Enabled
            CType(TXTBenefitID, WebControl).Enabled = Enabled
            TTDLFCSurrDt.Enabled = Enabled
            CBOLFCSurrLEvTyp.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try

            '  Add here all the Sub Key Controls which needs to be enabled under key group of parent page
            '  Generally sub key tag  is used with link button like we have E&&& button is group then &&& is Sub Key
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Switches the two find buttons on or off through their Disabled property and sets a matching
    ''' CSS class. Enabled True gives class "find", and False gives "finddisabled" with the buttons
    ''' disabled.
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            ' Add here all the Sub Key Controls which needs to be enabled under key group of this page
            ' Generally sub key tag  is used with link button like we have E&&& button is group then &&& is Sub Key
            '-------------------------------------
            TTFTXTBenefitID.Disabled = Not Enabled
            TTFTXTEmpNo.Disabled = Not Enabled
            ' The old class attribute is removed before the new one is added, so each button
            ' carries only the class for its current state.
            TTFTXTBenefitID.Attributes.Remove("Class")
            TTFTXTEmpNo.Attributes.Remove("Class")
            If Enabled Then
                TTFTXTBenefitID.Attributes.Add("Class", "find")
                TTFTXTEmpNo.Attributes.Add("Class", "find")
            Else
                TTFTXTBenefitID.Attributes.Add("Class", "finddisabled")
                TTFTXTEmpNo.Attributes.Add("Class", "finddisabled")
            End If
            '-------------------------------------
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try

            '  Add here all the Sub  Controls which needs to be enabled under key group of parent page
            '  Generally sub key tag  is used with link button like we have E&&& button is group then &&& is Sub Controls
        Catch
            Throw
        End Try
    End Function

    Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
            '  Add here all the Sub  Controls which needs to be enabled under key group of this page
            '  Generally sub key tag  is used with link button like we have E&&& button is group then &&& is Sub Controls
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' When SetXml is True, copies one column of row 0 of the named table into the Hdnxml hidden
    ''' field. When it is False, nothing happens. The table and column must exist in dsFlds.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml Then
                ' CStr on a DBNull value throws an InvalidCastException, so the column must
                ' already have been assigned, for example by FnAssignToDataset or FnClearDataset.
                Hdnxml.Value = CStr(dsFlds.Tables(TableName).Rows(0).Item(CtlName))
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks the stored values in row 0 of each table in dsFlds, adding the row first where a
    ''' table is empty. The page controls are not touched; FnClearCtls handles those.
    ''' </summary>
    Function FnClearDataset()
        Try
            '-----------------------------------------------------------------------------------------------------------


            Dim ldrowEmp As DataRow
            Dim ldrowControl As DataRow
            Dim ldrowControlDef As DataRow

            If dsFlds.Tables("EMPLFC").Rows.Count <= 0 Then
                ldrowEmp = dsFlds.Tables("EMPLFC").NewRow()
                dsFlds.Tables("EMPLFC").Rows.Add(ldrowEmp)
            End If

            With dsFlds.Tables("EMPLFC").Rows(0)
                ' EMPLFC.BranchID is not in this list and keeps its value, whereas
                ' TBLCONTROL.BranchID is blanked further down.
                .Item("DEmpNo") = ""
                .Item("EmpNo") = ""
                .Item("BenefitID") = ""
                .Item("LFCTyp") = ""
                .Item("LFCSancDt") = ""
                .Item("LFCBlk") = ""
                .Item("LFCBlkStDt") = ""
                .Item("LFCBlkEndDt") = ""
                .Item("LFCWthFam") = ""
                .Item("LFCTotMem") = ""
                ' The Double columns take 0 because an empty string cannot be stored in them.
                .Item("LTAAmt") = 0
                .Item("LFCDomicPla") = ""
                .Item("LFCFrmPlc") = ""
                .Item("LFCToPlc") = ""
                .Item("LFCFrmDt") = ""
                .Item("LFCToDt") = ""
                .Item("LFCAdv") = 0
                .Item("LFCSurrDay") = ""
                .Item("LFCSurrDt") = ""
                .Item("LFCSurrLEvTyp") = ""
                .Item("LFCLevFrmDt") = ""
                .Item("LFCLevToDt") = ""
                .Item("LFCCarryDt") = ""
                .Item("Balance") = ""
                .Item("CurBaln") = ""
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                ldrowControl = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(ldrowControl)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("DBranchID") = ""
                .Item("BranchID") = ""
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                ldrowControlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(ldrowControlDef)
            End If
            ' HDN_HDU_PK_ID
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                ldrowControlDef = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(ldrowControlDef)
            End If

            ' As in FnAssignToDataset, ProcClearOMTaskDS runs only after TBLOMTASK is sure to have
            ' its row.
            ProcClearOMTaskDS(dsFlds)
            '-----------------------------------------------------------------------------------------------------------
        Catch
            Throw
        End Try
    End Function

End Class
