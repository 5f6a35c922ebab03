' This partial page class keeps the record being edited in the DataSet dsFlds, which has three
' tables that are each used only through Rows(0): the mandate fields, the hidden
' control-definition values and the TBLOMTASK flags. FnInitDataset builds that schema.
' FnAssignToDataset copies the form controls into row 0, and FnRetriveFromDs copies row 0 back
' into the controls and the status labels, so the two must map the same columns to the same
' controls. The clear, enable and focus methods reset or toggle groups of controls, and several of
' them work on different subsets. FnInitDataset has to run before the other methods, because they
' look up dsFlds tables by name and a missing table returns Nothing. None of these Functions
' declares a return type or returns a value, so callers use them as procedures.
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Collections.Generic
Imports System.Web.Services
Imports System.Math
Imports System.Linq
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.Script.Services
Imports System.Web.Services.WebService
Imports TTDateValidator.TTDateValidator
Imports TTDataAccess
Imports OM_CustInfo

Partial Class UL_15GH_mst_Add
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Assigns a new DataSet to dsFlds, replacing whatever it held. Calling it after data has been
    ''' loaded therefore loses that data, so it belongs before any transfer method.
    ''' </summary>
    Function FnInitDataset()

        Try

            dsFlds = New DataSet

            dsFlds.DataSetName = "DETAIL"


            dsFlds.Tables.Add("Lon_tNachmandate")

            ' The row is added while the table still has no columns. Each column added below
            ' extends this existing row with DBNull, so a freshly initialised record reads as
            ' DBNull in every field.
            Dim drow As DataRow = dsFlds.Tables("Lon_tNachmandate").NewRow()
            dsFlds.Tables("Lon_tNachmandate").Rows.Add(drow)


            Dim dcol As DataColumnCollection
            dcol = dsFlds.Tables("Lon_tNachmandate").Columns

            ' Every column is a string, amounts and date parts included, so values move between
            ' the controls and the row as text with no conversion. The names must match those used
            ' in FnAssignToDataset and FnRetriveFromDs exactly, because DataRow.Item throws
            ' ArgumentException for an unknown column name.
            With dcol
                .Add("BrID", Type.GetType("System.String"))
                .Add("AcctID", Type.GetType("System.String"))
                .Add("CusName", Type.GetType("System.String"))
                .Add("Mandatedate", Type.GetType("System.String"))
                .Add("Sponcode", Type.GetType("System.String"))
                .Add("Utilicode", Type.GetType("System.String"))
                .Add("Nameofutility", Type.GetType("System.String"))
                .Add("Action", Type.GetType("System.String"))
                .Add("Actype", Type.GetType("System.String"))
                .Add("Debitamt", Type.GetType("System.String"))
                .Add("Maxamt", Type.GetType("System.String"))
                .Add("Legalacct", Type.GetType("System.String"))
                .Add("Micr", Type.GetType("System.String"))
                .Add("Nbank", Type.GetType("System.String"))
                .Add("Frequency", Type.GetType("System.String"))
                .Add("Startdate", Type.GetType("System.String"))
                .Add("Strday", Type.GetType("System.String"))
                .Add("Strmonth", Type.GetType("System.String"))
                .Add("Stryear", Type.GetType("System.String"))
                .Add("Endday", Type.GetType("System.String"))
                .Add("Endmonth", Type.GetType("System.String"))
                .Add("Endyear", Type.GetType("System.String"))
                .Add("Cycle", Type.GetType("System.String"))
                .Add("endate", Type.GetType("System.String"))
                .Add("Cusinfo", Type.GetType("System.String"))
                .Add("Telephone", Type.GetType("System.String"))
                .Add("Mobileno", Type.GetType("System.String"))
                .Add("Emailid", Type.GetType("System.String"))
                .Add("Imagename", Type.GetType("System.String"))

                ' Status has no counterpart in FnAssignToDataset or FnRetriveFromDs, so those
                ' methods leave it DBNull.
                .Add("Status", Type.GetType("System.String"))

            End With

            ' TBLCONTROLDEF carries the four hidden-field values with the record, so they survive
            ' a round trip through dsFlds.
            dsFlds.Tables.Add("TBLCONTROLDEF")

            Dim drowctldef As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drowctldef)


            Dim dcolctldef As DataColumnCollection
            dcolctldef = dsFlds.Tables("TBLCONTROLDEF").Columns

            With dcolctldef
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With

            ' This file only creates and pre-fills the TBLOMTASK row. Its contents are handled by
            ' ProcClearOMTaskDS and FnGetOMTaskGroup, which receive the whole dsFlds.
            dsFlds.Tables.Add("TBLOMTASK")

            Dim drowomtask As DataRow = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(drowomtask)


            Dim dcolomtask As DataColumnCollection
            dcolomtask = dsFlds.Tables("TBLOMTASK").Columns


            With dcolomtask


                .Add("CTLID", Type.GetType("System.String"))


                .Add("ENABLE", Type.GetType("System.String"))


                .Add("VISIBLE", Type.GetType("System.String"))


                .Add("READONLY", Type.GetType("System.String"))


                .Add("ROWHIDE", Type.GetType("System.String"))


                .Add("CLEARCTL", Type.GetType("System.String"))


                .Add("FOCUSTOCTRL", Type.GetType("System.String"))


            End With

        Catch

            ' A bare Throw rethrows the same exception with its stack trace intact, so this
            ' Try/Catch, like those below, adds no handling and callers see every failure
            ' unchanged.
            Throw



        End Try

    End Function

    ''' <summary>
    ''' Copies the form into row 0 of each table. The Rows.Count guard recreates the row if the
    ''' table was emptied, because every write below targets Rows(0) and would otherwise throw
    ''' IndexOutOfRangeException.
    ''' </summary>
    Function FnAssignToDataset()

        Try

            If dsFlds.Tables("Lon_tNachmandate").Rows.Count <= 0 Then
                Dim drow As DataRow = dsFlds.Tables("Lon_tNachmandate").NewRow()
                dsFlds.Tables("Lon_tNachmandate").Rows.Add(drow)
            End If

            With dsFlds.Tables("Lon_tNachmandate").Rows(0)


                ' Each DirectCast requires the control to be a TextBox at run time, or
                ' InvalidCastException is raised before any later field is written.
                .Item("BrID") = DirectCast(TXTBrID, TextBox).Text.ToString()
                .Item("AcctID") = DirectCast(TXTAcct, TextBox).Text.ToString
                .Item("CusName") = DirectCast(TXTAgentName, TextBox).Text.ToString
                .Item("Mandatedate") = DirectCast(TXTMandate, TextBox).Text.ToString
                .Item("Sponcode") = DirectCast(TXTSponser, TextBox).Text.ToString
                .Item("Utilicode") = DirectCast(TXTUtility, TextBox).Text.ToString
                .Item("Nameofutility") = DirectCast(TXTNutility, TextBox).Text.ToString
                .Item("Action") = DirectCast(TXTAction, TextBox).Text.ToString
                ' The list's Value is stored here, not its display text, and FnRetriveFromDs
                ' restores it through ListControl.Text, which selects by Value. SelectedItem.Value
                ' throws NullReferenceException if SelectedItem is Nothing, for example when the
                ' list has no items.
                .Item("Actype") = CBOActype.SelectedItem.Value.ToString
                .Item("Debitamt") = DirectCast(TXTdebitamt, TextBox).Text.ToString
                .Item("Maxamt") = DirectCast(TXTMaxamt, TextBox).Text.ToString
                .Item("Legalacct") = DirectCast(TXTLegacct, TextBox).Text.ToString
                ' The Micr column is filled from TXTGlHeadID, and the same pairing appears in
                ' FnRetriveFromDs, so the two lines must change together.
                .Item("Micr") = TXTGlHeadID.Text.ToString
                .Item("Nbank") = DirectCast(TXTBname, TextBox).Text.ToString
                .Item("Frequency") = DirectCast(TXTFre, TextBox).Text.ToString
                .Item("Startdate") = TXTStart.Text.ToString
                ' The start and end dates are kept twice: as the TXTStart and TXTEnd texts and as
                ' separate day, month and year Values from the lists, and all of them are written
                ' independently.
                .Item("Strday") = TTDSday.SelectedItem.Value.ToString
                .Item("Strmonth") = TTDSMonth.SelectedItem.Value.ToString
                .Item("Stryear") = TTDSYear.SelectedItem.Value.ToString
                .Item("Endday") = TTDEday.SelectedItem.Value.ToString
                .Item("Endmonth") = TTDEmonth.SelectedItem.Value.ToString
                .Item("Endyear") = TTDEyear.SelectedItem.Value.ToString
                .Item("Cycle") = TTDCycle.SelectedItem.Value.ToString
                .Item("endate") = TXTEnd.Text.ToString
                .Item("Cusinfo") = DirectCast(TXTCustadd, TextBox).Text.ToString
                .Item("Telephone") = DirectCast(TXTTelephone, TextBox).Text.ToString
                .Item("Mobileno") = DirectCast(TXTMobileno, TextBox).Text.ToString
                .Item("Emailid") = TXTEmail.Text.ToString
                .Item("Imagename") = TXTImage.Text.ToString
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drowctldef As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drowctldef)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HDNDynTlBrChange.Value.ToString
                .Item("DisableAll") = HDNDisableAll.Value.ToString
            End With

            ' No TBLOMTASK field is set from the form here. The row is only ensured before dsFlds
            ' goes to ProcClearOMTaskDS.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drowomtask As DataRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drowomtask)
            End If

            ProcClearOMTaskDS(dsFlds)

        Catch

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Mirrors FnAssignToDataset in the opposite direction. The status spans are filled first from
    ''' FnRtnColValue, then row 0 of each table goes back into the controls, with a blank row added
    ''' if a table is empty. A blank or freshly initialised row holds DBNull, which is why every
    ''' value passes through FnChkDBNull with "String".
    ''' </summary>
    Function FnRetriveFromDs()

        Try

            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            If dsFlds.Tables("Lon_tNachmandate").Rows.Count <= 0 Then
                Dim drow As DataRow = dsFlds.Tables("Lon_tNachmandate").NewRow()
                dsFlds.Tables("Lon_tNachmandate").Rows.Add(drow)
            End If

            With dsFlds.Tables("Lon_tNachmandate").Rows(0)

                DirectCast(TXTBrID, TextBox).Text = FnChkDBNull(.Item("BrID"), "String")
                DirectCast(TXTAcct, TextBox).Text = FnChkDBNull(.Item("AcctID"), "String")
                DirectCast(TXTAgentName, TextBox).Text = FnChkDBNull(.Item("CusName"), "String")
                DirectCast(TXTMandate, TextBox).Text = FnChkDBNull(.Item("Mandatedate"), "String")
                DirectCast(TXTSponser, TextBox).Text = FnChkDBNull(.Item("Sponcode"), "String")
                DirectCast(TXTUtility, TextBox).Text = FnChkDBNull(.Item("Utilicode"), "String")
                DirectCast(TXTNutility, TextBox).Text = FnChkDBNull(.Item("Nameofutility"), "String")
                DirectCast(TXTAction, TextBox).Text = FnChkDBNull(.Item("Action"), "String")
                ' Setting ListControl.Text selects the item whose Value matches the stored string.
                ' Unlike the date lists below, ClearSelection is not called first.
                CBOActype.Text = FnChkDBNull(.Item("Actype"), "String")
                DirectCast(TXTdebitamt, TextBox).Text = FnChkDBNull(.Item("Debitamt"), "String")
                DirectCast(TXTMaxamt, TextBox).Text = FnChkDBNull(.Item("Maxamt"), "String")
                DirectCast(TXTLegacct, TextBox).Text = FnChkDBNull(.Item("Legalacct"), "String")
                TXTGlHeadID.Text = FnChkDBNull(.Item("Micr"), "String")
                DirectCast(TXTBname, TextBox).Text = FnChkDBNull(.Item("Nbank"), "String")
                DirectCast(TXTFre, TextBox).Text = FnChkDBNull(.Item("Frequency"), "String")
                TXTStart.Text = FnChkDBNull(.Item("Startdate"), "String")
                ' Each date-part and cycle list is cleared, then re-selected by the Value that
                ' FnAssignToDataset stored from SelectedItem.Value.
                TTDSday.ClearSelection()
                TTDSday.Text = FnChkDBNull(.Item("Strday"), "String")
                TTDSMonth.ClearSelection()
                TTDSMonth.Text = FnChkDBNull(.Item("Strmonth"), "String")
                TTDSYear.ClearSelection()
                TTDSYear.Text = FnChkDBNull(.Item("Stryear"), "String")
                TTDEday.ClearSelection()
                TTDEday.Text = FnChkDBNull(.Item("Endday"), "String")
                TTDEmonth.ClearSelection()
                TTDEmonth.Text = FnChkDBNull(.Item("Endmonth"), "String")
                TTDEyear.ClearSelection()
                TTDEyear.Text = FnChkDBNull(.Item("Endyear"), "String")
                TTDCycle.ClearSelection()
                TTDCycle.Text = FnChkDBNull(.Item("Cycle"), "String")
                TXTEnd.Text = FnChkDBNull(.Item("endate"), "String")
                DirectCast(TXTCustadd, TextBox).Text = FnChkDBNull(.Item("Cusinfo"), "String")
                DirectCast(TXTTelephone, TextBox).Text = FnChkDBNull(.Item("Telephone"), "String")
                DirectCast(TXTMobileno, TextBox).Text = FnChkDBNull(.Item("Mobileno"), "String")
                TXTEmail.Text = FnChkDBNull(.Item("Emailid"), "String")
                TXTImage.Text = FnChkDBNull(.Item("Imagename"), "String")


            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drowctldef As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drowctldef)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' The hidden fields are restored from TBLCONTROLDEF, so the values captured by
                ' FnAssignToDataset reappear after a round trip.
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HDNDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drowomtask As DataRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drowomtask)
            End If
            ' FnGetOMTaskGroup gets dsFlds only after the TBLOMTASK row is guaranteed, matching
            ' the order used with ProcClearOMTaskDS on the save side.
            FnGetOMTaskGroup(dsFlds)

        Catch

            Throw

        End Try


    End Function

    ''' <summary>
    ''' The Try block is empty, so this call changes no control.
    ''' </summary>
    Function FnClearParentFrmCtls()

        Try



        Catch

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Blanks the detail fields and all four hidden fields. It also clears the key TXTAcct but not
    ''' TXTBrID, and it resets controls that have no dataset column, such as CBOAgentStatus,
    ''' CBOTDSSECTION and TXTREGNO.
    ''' </summary>
    Function FnClearCtls()

        Try


            DirectCast(TXTAgentName, TextBox).Text = ""
            CBOAgentStatus.ClearSelection()
            CBONatrserv.ClearSelection()
            DirectCast(TXTTelephone, TextBox).Text = ""
            DirectCast(TXTMobileno, TextBox).Text = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HDNDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
            DirectCast(TXTAcct, TextBox).Text = ""
            TTDMandate.Text = ""
            DirectCast(TXTMandate, TextBox).Text = ""
            TXTStart.Text = ""
            TTDSday.ClearSelection()
            TTDSMonth.ClearSelection()
            TTDSYear.ClearSelection()
            TTDEday.ClearSelection()
            TTDEmonth.ClearSelection()
            TTDEyear.ClearSelection()
            TTDCycle.ClearSelection()
            TXTEnd.Text = ""
            DirectCast(TXTCustadd, TextBox).Text = ""
            DirectCast(TXTSponser, TextBox).Text = ""
            DirectCast(TXTUtility, TextBox).Text = ""
            DirectCast(TXTNutility, TextBox).Text = ""
            CBOTDSSECTION.ClearSelection()
            TXTImage.Text = ""
            TXTELIGOV.Text = ""
            TXTELIPERC.Text = ""
            TXTPERC.Text = ""
            TXTREGNO.Text = ""
            TXTGlHeadID.Text = ""
            CBOEligible.ClearSelection()
            CBOActype.ClearSelection()
            DirectCast(TXTAction, TextBox).Text = ""
            DirectCast(TXTdebitamt, TextBox).Text = ""
            DirectCast(TXTMaxamt, TextBox).Text = ""
            DirectCast(TXTLegacct, TextBox).Text = ""
            DirectCast(TXTBname, TextBox).Text = ""
            DirectCast(TXTFre, TextBox).Text = ""
            TXTEmail.Text = ""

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

    ''' <summary>
    ''' Clears DTXTBrID, TXTBrID and TXTAcct together with most detail fields. It leaves
    ''' TXTAgentName, TXTTelephone, TXTMobileno, TXTImage, TXTGlHeadID, CBOActype and the hidden
    ''' fields as they were, whereas FnClearCtls resets them.
    ''' </summary>
    Function FnClearKeyCtls()

        Try


            DTXTBrID.Text = ""
            DirectCast(TXTBrID, TextBox).Text = ""
            DirectCast(TXTAcct, TextBox).Text = ""
            TTDMandate.Text = ""
            DirectCast(TXTMandate, TextBox).Text = ""
            TXTStart.Text = ""
            TTDSday.ClearSelection()
            TTDSMonth.ClearSelection()
            TTDSYear.ClearSelection()
            TTDEday.ClearSelection()
            TTDEmonth.ClearSelection()
            TTDEyear.ClearSelection()
            TTDCycle.ClearSelection()
            TXTEnd.Text = ""
            DirectCast(TXTCustadd, TextBox).Text = ""
            DirectCast(TXTSponser, TextBox).Text = ""
            DirectCast(TXTUtility, TextBox).Text = ""
            DirectCast(TXTNutility, TextBox).Text = ""
            DirectCast(TXTAction, TextBox).Text = ""
            DirectCast(TXTdebitamt, TextBox).Text = ""
            DirectCast(TXTMaxamt, TextBox).Text = ""
            DirectCast(TXTLegacct, TextBox).Text = ""
            DirectCast(TXTBname, TextBox).Text = ""
            DirectCast(TXTFre, TextBox).Text = ""
            TXTEmail.Text = ""

        Catch

            Throw

        End Try

    End Function


    ''' <summary>
    ''' Focus goes to TXTAcctID only when it is enabled. A child page and a standalone page get
    ''' the same target.
    ''' </summary>
    Function FnFocusToFirstCtl()


        Try
            If IsChildPage Then
                ' SetFocus takes the control ID as a string, so renaming TXTAcctID means updating
                ' these literals as well.
                If DirectCast(TXTAcctID, WebControl).Enabled Then
                    SetFocus("TXTAcctID")

                End If
            Else
                If DirectCast(TXTAcctID, WebControl).Enabled Then
                    SetFocus("TXTAcctID")

                End If
            End If

        Catch

            Throw

        End Try

    End Function

    ''' <summary>
    ''' The flag is accepted but the Try block sets nothing, so calling this has no effect.
    ''' </summary>
    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)

        Try


        Catch

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Enables or disables every detail field with one flag. TXTBrID and TXTAcct are not set
    ''' here; only FnEnableKeyCtls changes them.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)

        ' TXTAcctID is included here and is the control FnFocusToFirstCtl checks, so
        ' FnEnableCtls(False) also stops the initial focus from being set.
        Try

            DirectCast(TXTAgentName, WebControl).Enabled = Enabled
            DirectCast(TXTAcctID, WebControl).Enabled = Enabled
            CBOEligible.Enabled = Enabled
            CBOAgentStatus.Enabled = Enabled
            CBONatrserv.Enabled = Enabled
            DirectCast(TXTTelephone, WebControl).Enabled = Enabled
            DirectCast(TXTMobileno, WebControl).Enabled = Enabled
            DirectCast(TXTMandate, WebControl).Enabled = Enabled
            TXTStart.Enabled = Enabled
            TTDSday.Enabled = Enabled
            TTDSMonth.Enabled = Enabled
            TTDSYear.Enabled = Enabled
            TTDEday.Enabled = Enabled
            TTDEmonth.Enabled = Enabled
            TTDEyear.Enabled = Enabled
            TTDCycle.Enabled = Enabled
            TXTEnd.Enabled = Enabled
            DirectCast(TXTCustadd, WebControl).Enabled = Enabled
            DirectCast(TXTUtility, WebControl).Enabled = Enabled
            DirectCast(TXTNutility, WebControl).Enabled = Enabled
            DirectCast(TXTSponser, WebControl).Enabled = Enabled
            CBOTDSSECTION.Enabled = Enabled
            CBOActype.Enabled = Enabled
            TXTImage.Enabled = Enabled
            TXTELIGOV.Enabled = Enabled
            TXTELIPERC.Enabled = Enabled
            TXTPERC.Enabled = Enabled
            TXTREGNO.Enabled = Enabled
            TXTGlHeadID.Enabled = Enabled
            DirectCast(TXTAction, WebControl).Enabled = Enabled
            DirectCast(TXTdebitamt, WebControl).Enabled = Enabled
            DirectCast(TXTMaxamt, WebControl).Enabled = Enabled
            DirectCast(TXTLegacct, WebControl).Enabled = Enabled
            DirectCast(TXTBname, WebControl).Enabled = Enabled
            DirectCast(TXTFre, WebControl).Enabled = Enabled

            TXTEmail.Enabled = Enabled

        Catch

            Throw

        End Try

    End Function

    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)

        Try


        Catch

            Throw

        End Try

    End Function

    Function FnEnableBtnCtls(ByVal Enabled As Boolean)

        Try


        Catch

            Throw

        End Try


    End Function


    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)

        Try


        Catch

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Toggles the key inputs TXTBrID and TXTAcct, the account the other methods read.
    ''' </summary>
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)

        Try

            DirectCast(TXTBrID, WebControl).Enabled = Enabled
            DirectCast(TXTAcct, WebControl).Enabled = Enabled

        Catch

            Throw

        End Try

    End Function

    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)

        Try


        Catch

            Throw

        End Try

    End Function

    ''' <summary>
    ''' Drives the two find controls through their Disabled property and CSS class. For example,
    ''' Enabled = False gives Disabled = True and class "finddisabled", while True gives Disabled =
    ''' False and class "find". Removing "Class" first leaves a single class value after the Add.
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)

        Try

            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled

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

    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)

        Try


        Catch

            Throw

        End Try

    End Function

    Function FnEnableSubCtls(ByVal Enabled As Boolean)

        Try


        Catch

            Throw

        End Try

    End Function


    ''' <summary>
    ''' Only SetXml = True does anything: it copies column CtlName of row 0 of TableName into
    ''' Hdnxml.Value, while False leaves Hdnxml unchanged. An unknown table name gives
    ''' NullReferenceException and an empty table gives IndexOutOfRangeException. Unlike
    ''' FnRetriveFromDs, the value is not passed through FnChkDBNull.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try

            If SetXml = True Then
                Me.Hdnxml.Value = dsFlds.Tables(TableName).Rows(0)(CtlName)
            End If

        Catch

            Throw

        End Try

    End Function

End Class
