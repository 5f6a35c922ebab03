''' <summary>
''' The data set of the branch details screen and the work on its controls: the branch (key), its
''' name and address, and the premises' lease (landlord, lease period, rent and its increases).
''' </summary>
Partial Public Class UL_BranchDetl_Add
    Inherits System.Web.UI.Page

    ''' <summary>One row each: SAM_tBranchDetl (the fields), TBLCONTROL, TBLCONTROLDEF and TBLOMTASK.</summary>
    Function FnInitDataset()
        Try
            Dim StrCol As String
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("SAM_tBranchDetl")
            dsFlds.Tables("SAM_tBranchDetl").Rows.Add(dsFlds.Tables("SAM_tBranchDetl").NewRow())
            For Each StrCol In New String() {"BrID", "DBrID", "BrName", "Braddress", "LndLodName", "LFrom", "LTo", "LPCertain", "LPOption", _
                                             "RentInceYr", "RentIncePercent", "Carpet", "RentalDpt", "Rent", "Mtc"}
                dsFlds.Tables("SAM_tBranchDetl").Columns.Add(StrCol, GetType(System.String))
            Next
            dsFlds.Tables.Add("TBLCONTROL")
            dsFlds.Tables("TBLCONTROL").Rows.Add(dsFlds.Tables("TBLCONTROL").NewRow())
            dsFlds.Tables("TBLCONTROL").Columns.Add("OprBrID", GetType(System.String))
            dsFlds.Tables.Add("TBLCONTROLDEF")
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsFlds.Tables("TBLCONTROLDEF").NewRow())
            For Each StrCol In New String() {"HDU_PK_ID", "URL", "DynTlBrChange", "DisableAll"}
                dsFlds.Tables("TBLCONTROLDEF").Columns.Add(StrCol, GetType(System.String))
            Next
            dsFlds.Tables.Add("TBLOMTASK")
            dsFlds.Tables("TBLOMTASK").Rows.Add(dsFlds.Tables("TBLOMTASK").NewRow())
            For Each StrCol In New String() {"CTLID", "ENABLE", "VISIBLE", "READONLY", "ROWHIDE", "CLEARCTL", "FOCUSTOCTRL"}
                dsFlds.Tables("TBLOMTASK").Columns.Add(StrCol, GetType(System.String))
            Next
        Catch
            Throw
        End Try
    End Function

    Function FnAssignToDataset()
        Try
            Dim Tbl As DataTable
            For Each Tbl In dsFlds.Tables
                If Tbl.Rows.Count <= 0 Then Tbl.Rows.Add(Tbl.NewRow())
            Next
            With dsFlds.Tables("SAM_tBranchDetl").Rows(0)
                .Item("BrID") = TXTBrID.Text
                .Item("DBrID") = DTXTBrID.Text
                .Item("BrName") = TXTBrName.Text
                .Item("Braddress") = TXTBraddress.Text
                .Item("LndLodName") = TXTLndLodName.Text
                .Item("LFrom") = TTDLFrom.Text
                .Item("LTo") = TTDLTo.Text
                .Item("LPCertain") = TXTLPCertain.Text
                .Item("LPOption") = TXTLPOption.Text
                .Item("RentInceYr") = TXTRentInceYr.Text
                .Item("RentIncePercent") = TXTRentIncePercent.Text
                .Item("Carpet") = TXTCarpet.Text
                .Item("RentalDpt") = TXTRentalDpt.Text
                .Item("Rent") = TXTRent.Text
                .Item("Mtc") = TXTMtc.Text
            End With
            dsFlds.Tables("TBLCONTROL").Rows(0).Item("OprBrID") = HDNOprBrId.Value
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value
                .Item("URL") = HDN_URL.Value
                .Item("DynTlBrChange") = HDNDynTlBrChange.Value
                .Item("DisableAll") = HDNDisableAll.Value
            End With
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    Function FnRetriveFromDs()
        Try
            Dim Tbl As DataTable
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            For Each Tbl In dsFlds.Tables
                If Tbl.Rows.Count <= 0 Then Tbl.Rows.Add(Tbl.NewRow())
            Next
            With dsFlds.Tables("SAM_tBranchDetl").Rows(0)
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrName.Text = FnChkDBNull(.Item("BrName"), "String")
                TXTBraddress.Text = FnChkDBNull(.Item("Braddress"), "String")
                TXTLndLodName.Text = FnChkDBNull(.Item("LndLodName"), "String")
                TTDLFrom.Text = FnChkDBNull(.Item("LFrom"), "String")
                TTDLTo.Text = FnChkDBNull(.Item("LTo"), "String")
                TXTLPCertain.Text = FnChkDBNull(.Item("LPCertain"), "String")
                TXTLPOption.Text = FnChkDBNull(.Item("LPOption"), "String")
                TXTRentInceYr.Text = FnChkDBNull(.Item("RentInceYr"), "String")
                TXTRentIncePercent.Text = FnChkDBNull(.Item("RentIncePercent"), "String")
                TXTCarpet.Text = FnChkDBNull(.Item("Carpet"), "String")
                TXTRentalDpt.Text = FnChkDBNull(.Item("RentalDpt"), "String")
                TXTRent.Text = FnChkDBNull(.Item("Rent"), "String")
                TXTMtc.Text = FnChkDBNull(.Item("Mtc"), "String")
            End With
            HDNOprBrId.Value = FnChkDBNull(dsFlds.Tables("TBLCONTROL").Rows(0).Item("OprBrID"), "String")
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HDNDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function

    Function FnClearDataset() As Object
        Try
            Dim Tbl As DataTable
            Dim Col As DataColumn
            For Each Tbl In dsFlds.Tables
                If Tbl.Rows.Count <= 0 Then Tbl.Rows.Add(Tbl.NewRow())
                If Tbl.TableName <> "TBLOMTASK" Then
                    For Each Col In Tbl.Columns
                        Tbl.Rows(0).Item(Col) = ""
                    Next
                End If
            Next
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    Function FnClearParentFrmCtls()
    End Function

    Function FnClearParentFrmKeyCtls()
    End Function

    Function FnClearCtls()
        Try
            TXTBrName.Text = ""
            TXTBraddress.Text = ""
            TXTLndLodName.Text = ""
            TTDLFrom.Text = ""
            TTDLTo.Text = ""
            TXTLPCertain.Text = ""
            TXTLPOption.Text = ""
            TXTRentInceYr.Text = ""
            TXTRentIncePercent.Text = ""
            TXTCarpet.Text = ""
            TXTRentalDpt.Text = ""
            TXTRent.Text = ""
            TXTMtc.Text = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HDNDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch
            Throw
        End Try
    End Function

    Function FnClearKeyCtls()
        Try
            TXTBrID.Text = ""
            DTXTBrID.Text = ""
        Catch
            Throw
        End Try
    End Function

    Function FnFocusToFirstCtl()
        Try
            If TXTBrName.Enabled Then SetFocus("TXTBrName")
        Catch
            Throw
        End Try
    End Function

    Function FnFocusToFirstKCtl()
        Try
            If TXTBrID.Enabled Then SetFocus("TXTBrID")
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
    End Function

    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
    End Function

    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
    End Function

    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
    End Function

    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            TXTBrName.Enabled = Enabled
            TXTBraddress.Enabled = Enabled
            TXTLndLodName.Enabled = Enabled
            TTDLFrom.Enabled = Enabled
            TTDLTo.Enabled = Enabled
            TXTLPCertain.Enabled = Enabled
            TXTLPOption.Enabled = Enabled
            TXTRentInceYr.Enabled = Enabled
            TXTRentIncePercent.Enabled = Enabled
            TXTCarpet.Enabled = Enabled
            TXTRentalDpt.Enabled = Enabled
            TXTRent.Enabled = Enabled
            TXTMtc.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableSubCtls(ByVal Enabled As Boolean)
    End Function

    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTBrID.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrID.Disabled = Not Enabled
        Catch
            Throw
        End Try
    End Function

    Function FnEnableBtnCtls(ByVal Enabled As Boolean)
    End Function

End Class
