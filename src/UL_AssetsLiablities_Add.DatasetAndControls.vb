' Code-behind for a web page that edits one asset and liability detail record together with a grid
' of related rows, held in the page-level DataSet dsFlds. FnInitDataset builds the four one-row
' tables. FnAssignToDataset copies the page controls into them, FnRetriveFromDs copies them back,
' and FnClearDataset resets them, so all three depend on the column names set up in FnInitDataset.
' FnShowNonKeyFlds switches the page between key entry and detail entry by calling the enable and
' focus helpers. FnExecuteValues fills dsFlds from the controls, sends it to the database as XML
' and reloads the reply into the same DataSet.
Imports System
Imports System.Data
Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Net.Mail
Imports System.Web.Mail
Imports System.Web.HttpServerUtility
Imports Microsoft
Imports System.Data.SqlClient
Imports TTConst.TTStoredProcedures
Imports TTUserError.TTUsrError

Imports TTActions.TTUserTasks
Imports TTDateWeb.TTDate
Imports System.Runtime.Serialization.Formatters.Binary


Partial Public Class UL_AssetsLiablities_Add
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Builds a new dsFlds with four tables, each holding exactly one row. The other methods always
    ''' read and write Rows(0) by column name, so every column they touch must be added here.
    ''' </summary>
    Function FnInitDataset() As Object
        Try

            ' When the set is written as XML, DataSetName becomes the root element name.
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("CUS_tAssetLiableDetl")
            Dim drCurRow As DataRow
            drCurRow = dsFlds.Tables("CUS_tAssetLiableDetl").NewRow

            ' The row is added before its columns exist. DataTable fills columns added later with
            ' DBNull in existing rows, so a new set reads as DBNull everywhere until
            ' FnAssignToDataset or FnClearDataset writes values.
            dsFlds.Tables("CUS_tAssetLiableDetl").Rows.Add(drCurRow)
            With dsFlds.Tables("CUS_tAssetLiableDetl").Columns
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DCusID", Type.GetType("System.String"))
                .Add("CusID", Type.GetType("System.String"))
                .Add("AssetType", Type.GetType("System.String"))
                .Add("AssetSubType", Type.GetType("System.String"))
                .Add("AssetID", Type.GetType("System.String"))
                .Add("AssetManfact", Type.GetType("System.String"))
                .Add("AssetModel", Type.GetType("System.String"))
                ' PresentVal, AssetVal and NoofItems are typed Double, so they take the controls'
                ' NumericValue rather than their text.
                .Add("PresentVal", Type.GetType("System.Double"))
                .Add("AssetVal", Type.GetType("System.Double"))
                .Add("valuedDt", Type.GetType("System.String"))
                .Add("NoofItems", Type.GetType("System.Double"))
                .Add("AcquiredOn", Type.GetType("System.String"))
                .Add("ValidFrom", Type.GetType("System.String"))
                .Add("ValidTo", Type.GetType("System.String"))
                .Add("Remarks", Type.GetType("System.String"))
            End With
            ' Holds page state that is not part of the detail record: the grid's XML, totals,
            ' deleted rows and record count, plus values from the combo box and hidden fields.
            dsFlds.Tables.Add("TBLCONTROL")
            drCurRow = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(drCurRow)
            With dsFlds.Tables("TBLCONTROL").Columns
                .Add("AsstLiab_GrdXml", Type.GetType("System.String"))
                .Add("AsstLiab_TotXml", Type.GetType("System.String"))
                .Add("AsstLiab_DelRows", Type.GetType("System.String"))
                ' The grid record count is the only Int32 column. FnRetriveFromDs reads it back
                ' with the "Int32" conversion.
                .Add("AsstLiab_GridRecCnt", Type.GetType("System.Int32"))
                .Add("Types", Type.GetType("System.String"))
                .Add("TypeHdn", Type.GetType("System.String"))
                .Add("BusnsDt", Type.GetType("System.String"))

                .Add("OprBrID", Type.GetType("System.String"))
            End With
            ' Holds hidden-field values that come from the page definition, such as the key id and
            ' URL.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            drCurRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drCurRow)
            With dsFlds.Tables("TBLCONTROLDEF").Columns
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
            End With

            ' One row of task settings, each column named after a control property. It is filled
            ' by ProcClearOMTaskDS and read by FnGetOMTaskGroup.
            dsFlds.Tables.Add("TBLOMTASK")
            drCurRow = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(drCurRow)
            With dsFlds.Tables("TBLOMTASK").Columns
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With
        Catch ex As Exception
            ' A bare Throw rethrows with the original stack trace, so the Try blocks in this class
            ' add no handling of their own.
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Copies every control value into Rows(0) of each table, adding a row first wherever a table
    ''' is empty. Like the other Function members without an assignment, it returns Nothing.
    ''' </summary>
    Function FnAssignToDataset() As Object
        Try
            ' This guard recurs before each table, so the method still works if Rows(0) was
            ' removed after FnInitDataset ran.
            If dsFlds.Tables("CUS_tAssetLiableDetl").Rows.Count <= 0 Then
                Dim drSingle As DataRow
                drSingle = dsFlds.Tables("CUS_tAssetLiableDetl").NewRow
                dsFlds.Tables("CUS_tAssetLiableDetl").Rows.Add(drSingle)
            End If
            With dsFlds.Tables("CUS_tAssetLiableDetl").Rows(0)
                .Item("DBrID") = DTXTBrID.Text.ToString
                .Item("BrID") = TXTBrID.Text.ToString
                .Item("DCusID") = DTXTCusID.Text.ToString
                .Item("CusID") = TXTCusID.Text.ToString
                ' A selection is required here. With no selected item, SelectedItem is Nothing,
                ' and the access throws before any later columns are written.
                .Item("AssetType") = CBOAssetType.SelectedItem.Value.ToString
                .Item("AssetSubType") = TXTAssetSubType.Text.ToString
                .Item("AssetID") = TXTAssetID.Text.ToString
                .Item("AssetManfact") = TXTAssetManfact.Text.ToString
                .Item("AssetModel") = TXTAssetModel.Text.ToString
                ' Numeric controls are stored by value, so the Double columns receive numbers
                ' rather than formatted text.
                .Item("PresentVal") = TTNPresentVal.NumericValue
                .Item("AssetVal") = TTNAssetVal.NumericValue
                .Item("valuedDt") = TTDvaluedDt.Text.ToString
                .Item("NoofItems") = TTNNoofItems.NumericValue
                .Item("AcquiredOn") = TTDAcquiredOn.Text.ToString
                .Item("ValidFrom") = TTDValidFrom.Text.ToString
                .Item("ValidTo") = TTDValidTo.Text.ToString
                ' Remarks is stored encoded, and FnRetriveFromDs decodes it. The two steps must
                ' stay paired or the text will be encoded twice or not at all.
                .Item("Remarks") = objEncoder.Encode(MULRemarks.Text.ToString)
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drSingle As DataRow
                drSingle = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drSingle)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' The grid's whole state travels in this row as strings, so FnRetriveFromDs can
                ' rebuild the grid from these four values alone.
                .Item("AsstLiab_GrdXml") = GRDAsstLiab.GetGridXml
                .Item("AsstLiab_TotXml") = GRDAsstLiab.GetTotXml
                .Item("AsstLiab_DelRows") = GRDAsstLiab.GetDelRows
                .Item("AsstLiab_GridRecCnt") = GRDAsstLiab.GetRecCnt
                .Item("Types") = CBOTypes.SelectedItem.Value.ToString
                .Item("TypeHdn") = HDNTypeHdn.Value.ToString
                .Item("BusnsDt") = HDNBusnsDt.Value.ToString

                .Item("OprBrID") = HDNOprBrID.Value.ToString
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drSingle As DataRow
                drSingle = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drSingle)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drSingle As DataRow
                drSingle = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drSingle)
            End If
            ' The task row is handed to ProcClearOMTaskDS after it is sure to exist.
            ProcClearOMTaskDS(dsFlds)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The reverse of FnAssignToDataset: it fills the status labels, then copies each table's
    ''' Rows(0) back into the controls and the grid, adding empty rows where needed.
    ''' </summary>
    Function FnRetriveFromDs() As Object
        Try


            ' The record status, modified status, modifier and modified date labels come from
            ' FnRtnColValue, not from the four tables.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            If dsFlds.Tables("CUS_tAssetLiableDetl").Rows.Count <= 0 Then
                Dim drSingle As DataRow
                drSingle = dsFlds.Tables("CUS_tAssetLiableDetl").NewRow
                dsFlds.Tables("CUS_tAssetLiableDetl").Rows.Add(drSingle)
            End If
            With dsFlds.Tables("CUS_tAssetLiableDetl").Rows(0)

                ' Each value passes through FnChkDBNull with a type name, so a DBNull cell left by
                ' FnInitDataset is converted before it reaches a control.
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DTXTCusID.Text = FnChkDBNull(.Item("DCusID"), "String")
                TXTCusID.Text = FnChkDBNull(.Item("CusID"), "String")
                ' Clearing first matters because a single-select list rejects a second selected
                ' item. Without it, a reload on postback could leave two items marked as selected.
                CBOAssetType.ClearSelection()
                ' FindByValue returns Nothing when the stored value is not in the list, for
                ' example "" after FnClearDataset, so setting Selected then throws.
                CBOAssetType.Items.FindByValue(FnChkDBNull(.Item("AssetType"), "String")).Selected = True


                TXTAssetSubType.Text = FnChkDBNull(.Item("AssetSubType"), "String")
                TXTAssetID.Text = FnChkDBNull(.Item("AssetID"), "String")
                TXTAssetManfact.Text = FnChkDBNull(.Item("AssetManfact"), "String")
                TXTAssetModel.Text = FnChkDBNull(.Item("AssetModel"), "String")
                ' Numeric columns go back through the controls' Text, converted by FnChkDBNull
                ' with "Double".
                TTNPresentVal.Text = FnChkDBNull(.Item("PresentVal"), "Double")
                TTNAssetVal.Text = FnChkDBNull(.Item("AssetVal"), "Double")
                TTDvaluedDt.Text = FnChkDBNull(.Item("valuedDt"), "String")
                TTNNoofItems.Text = FnChkDBNull(.Item("NoofItems"), "Double")
                TTDAcquiredOn.Text = FnChkDBNull(.Item("AcquiredOn"), "String")
                TTDValidFrom.Text = FnChkDBNull(.Item("ValidFrom"), "String")
                TTDValidTo.Text = FnChkDBNull(.Item("ValidTo"), "String")
                ' Decodes what FnAssignToDataset encoded.
                MULRemarks.Text = objEncoder.Decode(FnChkDBNull(.Item("Remarks"), "String"))
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drSingle As DataRow
                drSingle = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drSingle)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)

                ' Setting these properties restores the grid rows, totals, pending deletions and
                ' count saved by FnAssignToDataset.
                GRDAsstLiab.GetGridXml = FnChkDBNull(.Item("AsstLiab_GrdXml"), "String")
                GRDAsstLiab.GetTotXml = FnChkDBNull(.Item("AsstLiab_TotXml"), "String")
                GRDAsstLiab.GetDelRows = FnChkDBNull(.Item("AsstLiab_DelRows"), "String")
                GRDAsstLiab.GetRecCnt = FnChkDBNull(.Item("AsstLiab_GridRecCnt"), "Int32")
                CBOTypes.ClearSelection()
                CBOTypes.Items.FindByValue(FnChkDBNull(.Item("Types"), "String")).Selected = True
                HDNTypeHdn.Value = FnChkDBNull(.Item("TypeHdn"), "String")
                HDNBusnsDt.Value = FnChkDBNull(.Item("BusnsDt"), "String")
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drSingle As DataRow
                drSingle = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drSingle)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drSingle As DataRow
                drSingle = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drSingle)
            End If
            ' After the task row exists, FnGetOMTaskGroup is given the whole DataSet.
            FnGetOMTaskGroup(dsFlds)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The empty helpers in this class exist so FnShowNonKeyFlds and other callers can call every
    ''' group by the same names. On this page they do nothing and return Nothing.
    ''' </summary>
    Function FnClearParentFrmCtls()
        Try


        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Resets the grid and every non-key control, but leaves the branch and customer keys and
    ''' HDNOprBrID as they are. FnClearParentFrmKeyCtls clears the keys.
    ''' </summary>
    Function FnClearCtls()
        Try

            GRDAsstLiab.ClearGrid()
            CBOTypes.ClearSelection()
            CBOAssetType.ClearSelection()
            TXTAssetSubType.Text = ""
            TXTAssetID.Text = ""
            TXTAssetManfact.Text = ""
            TXTAssetModel.Text = ""
            TTNPresentVal.Text = ""
            TTNAssetVal.Text = ""
            TTDvaluedDt.Text = ""
            TTNNoofItems.Text = ""
            TTDAcquiredOn.Text = ""
            TTDValidFrom.Text = ""
            TTDValidTo.Text = ""
            ' Remarks is cleared through Decode, mirroring how FnRetriveFromDs fills it.
            MULRemarks.Text = objEncoder.Decode("")
            HDNTypeHdn.Value = ""
            HDNBusnsDt.Value = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Clears both text boxes of the branch and customer key pairs.
    ''' </summary>
    Function FnClearParentFrmKeyCtls()
        Try
            DTXTBrID.Text = ""
            TXTBrID.Text = ""
            DTXTCusID.Text = ""
            TXTCusID.Text = ""
        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnClearKeyCtls()
        Try


        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Both branches do the same thing: focus goes to CBOTypes, and only if it is enabled.
    ''' </summary>
    Function FnFocusToFirstCtl() As Object
        Try
            If IsChildPage Then
                If CBOTypes.Enabled Then
                    SetFocus("CBOTypes")
                End If
            Else
                If CBOTypes.Enabled Then
                    SetFocus("CBOTypes")
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Toggles the grid, its add button and every detail input together, so they are always
    ''' editable or locked as one group.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            GRDAsstLiab.Enabled = Enabled
            ' The add button uses Disabled rather than Enabled, so the flag is inverted here.
            btnAddToGRDAsstLiab.Disabled = Not Enabled
            CBOTypes.Enabled = Enabled
            CBOAssetType.Enabled = Enabled
            TXTAssetSubType.Enabled = Enabled
            TXTAssetID.Enabled = Enabled
            TXTAssetManfact.Enabled = Enabled
            TXTAssetModel.Enabled = Enabled
            TTNPresentVal.Enabled = Enabled
            TTNAssetVal.Enabled = Enabled
            TTDvaluedDt.Enabled = Enabled
            TTNNoofItems.Enabled = Enabled
            TTDAcquiredOn.Enabled = Enabled
            TTDValidFrom.Enabled = Enabled
            TTDValidTo.Enabled = Enabled
            MULRemarks.Enabled = Enabled
        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try


        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try


        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only the branch and customer key text boxes are toggled. The matching find buttons are
    ''' handled by FnEnableParentFrmSubKeyCtls.
    ''' </summary>
    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try

            TXTBrID.Enabled = Enabled
            TXTCusID.Enabled = Enabled


        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try


        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Enables or disables the two find buttons and swaps their CSS class between "find" and
    ''' "finddisabled" to match.
    ''' </summary>
    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try

            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTCusID.Disabled = Not Enabled
            ' The old class is removed before one is added, so each button ends up with only the
            ' class for the current state.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTCusID.Attributes.Remove("Class")
            If Enabled Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTCusID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTCusID.Attributes.Add("Class", "finddisabled")
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try


        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try


        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try


        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' When SetXml is True, copies one cell from Rows(0) of the named table into Hdnxml. When it is
    ''' False, nothing happens, and CtlName and TableName are ignored.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Writes empty values instead of removing rows, so each table keeps its single row for later
    ''' calls to FnAssignToDataset and FnRetriveFromDs.
    ''' </summary>
    Function FnClearDataset() As Object
        Try

            If dsFlds.Tables("CUS_tAssetLiableDetl").Rows.Count <= 0 Then
                Dim drSingle As DataRow
                drSingle = dsFlds.Tables("CUS_tAssetLiableDetl").NewRow
                dsFlds.Tables("CUS_tAssetLiableDetl").Rows.Add(drSingle)
            End If
            With dsFlds.Tables("CUS_tAssetLiableDetl").Rows(0)
                ' Strings reset to "" and numbers to 0, not DBNull. A following FnRetriveFromDs
                ' therefore shows blanks and zeros.
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DCusID") = ""
                .Item("CusID") = ""
                .Item("AssetType") = ""
                .Item("AssetSubType") = ""
                .Item("AssetID") = ""
                .Item("AssetManfact") = ""
                .Item("AssetModel") = ""
                .Item("PresentVal") = 0
                .Item("AssetVal") = 0
                .Item("valuedDt") = ""
                .Item("NoofItems") = 0
                .Item("AcquiredOn") = ""
                .Item("ValidFrom") = ""
                .Item("ValidTo") = ""
                .Item("Remarks") = ""
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drSingle As DataRow
                drSingle = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drSingle)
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
                Dim drSingle As DataRow
                drSingle = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drSingle)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drSingle As DataRow
                drSingle = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drSingle)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Switches the page between key entry (False) and detail entry (True). Key and non-key groups
    ''' are always set to opposite states, then focus moves if IsSetFocus is True.
    ''' </summary>
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True) As Object
        Try

            ' On a child page the parent form's controls, keys and find buttons are all disabled
            ' whatever the mode, so the parent record cannot change.
            If IsChildPage Then

                FnEnableParentFrmCtls(False)

                FnEnableParentFrmSubCtls(False)

                FnEnableParentFrmKeyCtls(False)

                FnEnableParentFrmSubKeyCtls(False)

            Else

                ' Otherwise the parent groups follow the mode. With True, the parent's non-key
                ' controls are enabled, TXTBrID and TXTCusID are disabled, and the find buttons
                ' get "finddisabled".
                FnEnableParentFrmCtls(ShwNonKeyflds)

                FnEnableParentFrmSubCtls(ShwNonKeyflds)

                FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)

                FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)

            End If
            ' This page's own controls follow the mode in every case. For example, False disables
            ' the grid and the detail inputs.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)
            ' With True, focus goes to CBOTypes. With False, it goes to TXTBrID, but only on a
            ' page that is not a child page.
            If IsSetFocus Then
                If ShwNonKeyflds = True Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' On a child page no key control receives focus. Otherwise focus goes to TXTBrID only while it
    ''' is enabled.
    ''' </summary>
    Function FnFocusToFirstKCtl() As Object
        Try
            If IsChildPage Then

            Else
                If TXTBrID.Enabled Then
                    SetFocus("TXTBrID")
                End If
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Saves the page. It fills dsFlds from the controls, stamps it, sends it as XML to the
    ''' database layer, loads the reply back into dsFlds, and then runs FnExecuteTask.
    ''' </summary>
    Function FnExecuteValues() As Object
        Try
            ' This must come first, so the XML sent below holds the current control values.
            FnAssignToDataset()
            ' The stamp is the date in Global_asax.DateFormat, two spaces, then the time of day, for
            ' example 14:05:09.1234567.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRtnParam() As String
            ' dsFlds is serialized with ColnEntVar into one XML string, and FnSetToDB returns a
            ' string array. The code needs at least two elements in it.
            strRtnParam = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Element 1 is the returned XML, parsed back into the same dsFlds so the page sees
            ' what the database layer produced.
            objXmlMsg.FuncGetXMLString(strRtnParam(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' Element 0 becomes the method's return value. It is set before FnExecuteTask runs,
            ' but an exception from that call still propagates.
            FnExecuteValues = strRtnParam(0)
            ' FnExecuteTask runs only after the reply has been loaded into dsFlds.
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
