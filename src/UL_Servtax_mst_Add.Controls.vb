' Moves an agent master record between the page's controls and the dataset in dsFlds.
' FnInitDataset builds that dataset as three single-row tables: the agent fields, the hidden
' control-definition values, and the per-control task settings. FnAssignToDataset copies control
' values into row 0 of each table, and FnRetriveFromDs copies them back into the controls. The
' clear and enable helpers reset or toggle two groups of controls: ordinary fields, and key fields
' (the branch and agent IDs). FnInitDataset must run before the two copy methods, because they
' look the tables up by name and an unknown table name leaves them working on Nothing.
Imports System.Data
Imports System.Math
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Imports System.Data.SqlClient
Imports System.Web.HttpServerUtility
Imports VB = Microsoft.VisualBasic

Imports TTapplicationBlocks.Db
Imports TTsqlHelper
Imports TTExceptionMgr
Imports TTCommonPRJ
Imports TTTranDateMgr
Imports TTexceptionPRJ
Imports TTtextPRJ
Imports TTtaskgrpPRJ
Imports TTutils
Imports TTdefaultvaluePRJ
Imports System.Web.Services
Imports System.Web.Script.Services
Partial Class UL_Servtax_mst_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Replaces dsFlds with a new, empty dataset, so any earlier data is discarded. Every column is
    ''' typed as String, so dates, rates and limits travel as raw control text and no parsing
    ''' happens on the way in or out.
    ''' </summary>
    Public Function FnInitDataset()
        Try

            '1 Declaration of DataSet
            dsFlds = New DataSet
            '2 DataSet Naming
            dsFlds.DataSetName = "DETAIL"

            Dim drTmp As DataRow
            Dim dcCols As DataColumnCollection

            '2 DataTables Structure
            '------------------------------------------------------
            '  SAM_tDSAgentMst
            '------------------------------------------------------
            dsFlds.Tables.Add("SAM_tDSAgentMst")
            ' The row is added before any columns exist. Columns added afterwards appear in that
            ' row as DBNull, so each table starts with exactly one blank row, which the other
            ' methods reach as Rows(0).
            drTmp = dsFlds.Tables("SAM_tDSAgentMst").NewRow
            dsFlds.Tables("SAM_tDSAgentMst").Rows.Add(drTmp)

            dcCols = dsFlds.Tables("SAM_tDSAgentMst").Columns
            With dcCols
                ' These column names must match the names used in FnAssignToDataset and
                ' FnRetriveFromDs. Item on a DataRow throws ArgumentException for a name the table
                ' does not have.
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DAgentID", Type.GetType("System.String"))
                .Add("AgentID", Type.GetType("System.String"))
                .Add("AgentName", Type.GetType("System.String"))
                .Add("AgentStatus", Type.GetType("System.String"))
                .Add("TDSLimit", Type.GetType("System.String"))
                .Add("TDSRate", Type.GetType("System.String"))
                .Add("DOB", Type.GetType("System.String"))
                .Add("PAN", Type.GetType("System.String"))
                .Add("GSTNo", Type.GetType("System.String"))
                .Add("CGSTNo", Type.GetType("System.String"))
                .Add("SGSTNo", Type.GetType("System.String"))
                .Add("UTGSTNo", Type.GetType("System.String"))
                .Add("IGSTNo", Type.GetType("System.String"))
                .Add("Saccode", Type.GetType("System.String"))
                .Add("Addr1", Type.GetType("System.String"))
                .Add("Addr2", Type.GetType("System.String"))
                .Add("Addr3", Type.GetType("System.String"))
                .Add("LBRID", Type.GetType("System.String"))
                .Add("ConstiCode", Type.GetType("System.String"))
                .Add("LIMIT", Type.GetType("System.String"))
                .Add("TDSSECTION", Type.GetType("System.String"))
                .Add("City", Type.GetType("System.String"))
                .Add("State", Type.GetType("System.String"))
                .Add("Pincode", Type.GetType("System.String"))
                .Add("ELIGIBLE", Type.GetType("System.String"))
                .Add("Mobile", Type.GetType("System.String"))
                .Add("Fax", Type.GetType("System.String"))
                .Add("Email", Type.GetType("System.String"))
                .Add("Nature", Type.GetType("System.String"))
                .Add("ELIGOV", Type.GetType("System.String"))
                .Add("ELIPERC", Type.GetType("System.String"))
                .Add("PERC", Type.GetType("System.String"))
                .Add("REGNO", Type.GetType("System.String"))
                .Add("Glheadid", Type.GetType("System.String"))
            End With

            '----------------------------------------------------------------
            '   Form Field TBLCONTROLDEF
            '----------------------------------------------------------------
            dsFlds.Tables.Add("TBLCONTROLDEF")
            ' Holds the values of the page's hidden fields, so they pass through dsFlds together
            ' with the agent data.
            drTmp = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drTmp)

            dcCols = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dcCols
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                'Dynamic TL and Branchwise Feature
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))
            End With

            '----------------------------------------------------------------
            '   OM Fields TBLOMTASK
            '----------------------------------------------------------------
            dsFlds.Tables.Add("TBLOMTASK")
            ' One row of per-control settings, filled by FnGetOMTaskGroup on retrieval and emptied
            ' by ProcClearOMTaskDS on assignment.
            drTmp = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(drTmp)

            dcCols = dsFlds.Tables("TBLOMTASK").Columns
            With dcCols
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With

        Catch Exc As Exception
            ' Rethrows the same exception with its stack intact; the handler adds no recovery of
            ' its own.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the current control values into row 0 of each table, overwriting whatever was there.
    ''' The dropdowns are read through SelectedItem.Value, so each dropdown used here must have a
    ''' selected item; a list with no items gives Nothing, and reading .Value on it throws.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            '----------------------------------------------------------------
            '   SAM_tDSAgentMst
            '----------------------------------------------------------------
            If dsFlds.Tables("SAM_tDSAgentMst").Rows.Count <= 0 Then
                Dim drTmpAgencyMst As DataRow
                drTmpAgencyMst = dsFlds.Tables("SAM_tDSAgentMst").NewRow
                dsFlds.Tables("SAM_tDSAgentMst").Rows.Add(drTmpAgencyMst)
            End If
            With dsFlds.Tables("SAM_tDSAgentMst").Rows(0)

                .Item("DBrID") = DTXTBrID.Text.ToString
                .Item("BrID") = TXTBrID.Text.ToString
                .Item("DAgentID") = DTXTAgentID.Text.ToString
                .Item("AgentID") = TXTAgentID.Text.ToString
                .Item("AgentName") = TXTAgentName.Text.ToString
                
                ' A non-empty hidden value wins over the dropdown. For example, HDNnature "A" with
                ' the dropdown on "B" stores "A"; the dropdown is used only when the hidden field
                ' is empty.
                If HDNnature.Value.ToString = "" Then
                    .Item("Nature") = CBONatrserv.SelectedItem.Value.ToString
                Else
                    .Item("Nature") = HDNnature.Value.ToString
                End If
                .Item("AgentStatus") = CBOAgentStatus.SelectedItem.Value.ToString
                .Item("TDSLimit") = TXTTDSLimit.Text.ToString
                .Item("TDSRate") = TXTTDSRate.Text.ToString
                .Item("DOB") = TTDDOB.Text.ToString
                .Item("PAN") = TXTPANNO.Text.ToString
                .Item("GSTNo") = TXTGSTNO.Text.ToString
                .Item("CGSTNo") = TXTCGSTNO.Text.ToString
                .Item("SGSTNo") = TXTSGSTNO.Text.ToString
                .Item("UTGSTNo") = TXTUTGSTNO.Text.ToString
                .Item("IGSTNo") = TXTIGSTNO.Text.ToString
                .Item("Saccode") = TXTsac.Text.ToString
                .Item("Addr1") = TXTAddress1.Text.ToString
                .Item("Addr2") = TXTAddress2.Text.ToString
                .Item("Addr3") = TXTAddress3.Text.ToString
                .Item("TDSSECTION") = CBOTDSSECTION.SelectedItem.Value.ToString
                .Item("LIMIT") = TXTLIMIT.Text.ToString
                .Item("ELIGOV") = TXTELIGOV.Text.ToString
                .Item("ELIPERC") = TXTELIPERC.Text.ToString
                .Item("PERC") = TXTPERC.Text.ToString
                .Item("REGNO") = TXTREGNO.Text.ToString
                ' Same precedence as Nature: HDNeligible, when non-empty, replaces the CBOEligible
                ' selection.
                If HDNeligible.Value.ToString = "" Then
                    .Item("ELIGIBLE") = CBOEligible.SelectedItem.Value.ToString
                Else
                    .Item("ELIGIBLE") = HDNeligible.Value.ToString
                End If
                .Item("Glheadid") = TXTGlHeadID.Text.ToString
                .Item("City") = TXTCity.Text.ToString
                ' State is saved from the selected item's value. FnRetriveFromDs restores it by
                ' setting CBOState.Text, which selects the item carrying that value.
                .Item("State") = CBOState.SelectedItem.Value.ToString
                .Item("Pincode") = TXTPincode.Text.ToString
                .Item("Mobile") = TXTMobile.Text.ToString
                .Item("Fax") = TXTFax.Text.ToString
                .Item("Email") = TXTEmail.Text.ToString

            End With

            '----------------------------------------------------------------
            '   Form Fields HDU Stuffs 
            '----------------------------------------------------------------

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drHDU As DataRow
                drHDU = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drHDU)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' The hidden fields are copied verbatim, so whatever the page posted back in them
                ' is what the control-definition row holds.
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HDNDynTlBrChange.Value.ToString
                .Item("DisableAll") = HDNDisableAll.Value.ToString
            End With

            ' The task row is guaranteed before ProcClearOMTaskDS gets the whole dataset, so that
            ' procedure can rely on Rows(0) of TBLOMTASK.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drTmpTask As DataRow
                drTmpTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drTmpTask)
            End If

            ProcClearOMTaskDS(dsFlds)

        Catch Exc As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' The reverse of FnAssignToDataset: fills the status labels, then each control from row 0,
    ''' passing every value through FnChkDBNull with "String" so DBNull fields can be written into
    ''' Text properties. It finishes by handing the dataset to FnGetOMTaskGroup.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try
            ' The status-bar labels come from FnRtnColValue, not from the three tables, so they
            ' are filled even when the agent row is blank.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            '----------------------------------------------------------------
            '   Retrieve values into Controls from DS  
            '----------------------------------------------------------------
            If dsFlds.Tables("SAM_tDSAgentMst").Rows.Count <= 0 Then
                Dim drTmpAgencyMst As DataRow
                drTmpAgencyMst = dsFlds.Tables("SAM_tDSAgentMst").NewRow
                dsFlds.Tables("SAM_tDSAgentMst").Rows.Add(drTmpAgencyMst)
            End If
            With dsFlds.Tables("SAM_tDSAgentMst").Rows(0)
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DTXTAgentID.Text = FnChkDBNull(.Item("DAgentID"), "String")
                TXTAgentID.Text = FnChkDBNull(.Item("AgentID"), "String")
                TXTAgentName.Text = FnChkDBNull(.Item("AgentName"), "String")
                ' The selection is cleared before a new item is selected, so at most one item ends
                ' up selected.
                CBOEligible.clearselection()
                ' FindByValue returns Nothing when no item has the stored value, and setting
                ' Selected on Nothing throws. The stored ELIGIBLE value, after FnChkDBNull, must
                ' match an item in the list; the same holds for the three dropdowns below.
                CBOEligible.Items.FindByValue(FnChkDBNull(.Item("ELIGIBLE"), "String")).Selected = True
                    CBOTDSSECTION.clearselection()
                CBOTDSSECTION.Items.FindByValue(FnChkDBNull(.Item("TDSSECTION"), "String")).Selected = True
                CBOAgentStatus.clearselection()
                CBOAgentStatus.Items.FindByValue(FnChkDBNull(.Item("AgentStatus"), "String")).Selected = True

                CBONatrserv.clearselection()
                CBONatrserv.Items.FindByValue(FnChkDBNull(.Item("Nature"), "String")).Selected = True
                TXTTDSLimit.Text = FnChkDBNull(.Item("TDSLimit"), "String")
                TXTTDSRate.Text = FnChkDBNull(.Item("TDSRate"), "String")
                TTDDOB.Text = FnChkDBNull(.Item("DOB"), "String")
                TXTPANNO.Text = FnChkDBNull(.Item("PAN"), "String")
                TXTGSTNO.Text = FnChkDBNull(.Item("GSTNo"), "String")
                TXTCGSTNO.Text = FnChkDBNull(.Item("CGSTNo"), "String")
                TXTSGSTNO.Text = FnChkDBNull(.Item("SGSTNo"), "String")
                TXTUTGSTNO.Text = FnChkDBNull(.Item("UTGSTNo"), "String")
                TXTIGSTNO.Text = FnChkDBNull(.Item("IGSTNo"), "String")
                TXTsac.Text = FnChkDBNull(.Item("Saccode"), "String")
                TXTAddress1.Text = FnChkDBNull(.Item("Addr1"), "String")
                TXTAddress2.Text = FnChkDBNull(.Item("Addr2"), "String")
                TXTAddress3.Text = FnChkDBNull(.Item("Addr3"), "String")
                ' DataRow column lookup falls back to a case-insensitive match when the name is
                ' unambiguous, so "GLheadid" reaches the column defined as "Glheadid".
                TXTGlHeadID.Text = FnChkDBNull(.Item("GLheadid"), "String")
                TXTCity.Text = FnChkDBNull(.Item("City"), "String")
                ' Setting Text on the list control selects the item whose value equals the string,
                ' rather than going through FindByValue as the other dropdowns do.
                CBOState.Text = FnChkDBNull(.Item("State"), "String")
                TXTPincode.Text = FnChkDBNull(.Item("Pincode"), "String")
                TXTMobile.Text = FnChkDBNull(.Item("Mobile"), "String")
                TXTFax.Text = FnChkDBNull(.Item("Fax"), "String")
                TXTEmail.Text = FnChkDBNull(.Item("Email"), "String")
                TXTLIMIT.Text = FnChkDBNull(.Item("LIMIT"), "String")
                TXTELIGOV.Text = FnChkDBNull(.Item("ELIGOV"), "String")
                TXTELIPERC.Text = FnChkDBNull(.Item("ELIPERC"), "String")
                TXTPERC.Text = FnChkDBNull(.Item("PERC"), "String")
                TXTREGNO.Text = FnChkDBNull(.Item("REGNO"), "String")
            End With

            '----------------------------------------------------------------
            '   Form Fields HDU Stuffs 
            '----------------------------------------------------------------

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drHDU As DataRow
                drHDU = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drHDU)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HDNDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drTmpTask As DataRow
                drTmpTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drTmpTask)
            End If

            ' Called last, after every control is populated, so it works on the finished controls
            ' as well as on the task row guaranteed just above.
            FnGetOMTaskGroup(dsFlds)

        Catch Exc As Exception
            Throw
        End Try

    End Function

    Public Function FnClearParentFrmCtls()
        Try

        Catch Exc As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Blanks the ordinary fields and the four control-definition hidden fields, but leaves the key
    ''' IDs alone; FnClearKeyCtls handles those. Several address and contact fields are cleared by
    ''' both methods, so calling both is harmless.
    ''' </summary>
    Public Function FnClearCtls()
        Try

            TXTAgentName.Text = ""
            ' HDNnature and HDNeligible are not reset here, so a value left in either one still
            ' overrides its dropdown in the next FnAssignToDataset.
            CBOAgentStatus.ClearSelection()
            CBONatrserv.ClearSelection()
            TXTTDSLimit.Text = ""
            TXTTDSRate.Text = ""

            ' With these blanked, the next FnAssignToDataset writes empty strings into the
            ' control-definition row.
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HDNDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
            TTDDOB.Text = ""
            TXTPANNO.Text = ""
            TXTGSTNO.Text = ""
            TXTCGSTNO.Text = ""
            TXTSGSTNO.Text = ""
            TXTUTGSTNO.Text = ""
            TXTIGSTNO.Text = ""
            TXTsac.Text = ""
            TXTAddress1.Text = ""
            TXTAddress2.Text = ""
            TXTAddress3.Text = ""
            CBOTDSSECTION.ClearSelection()
            TXTLIMIT.Text = ""
            TXTELIGOV.Text = ""
            TXTELIPERC.Text = ""
            TXTPERC.Text = ""
            TXTREGNO.Text = ""
            TXTGlHeadID.Text = ""
            CBOEligible.ClearSelection()
            CBOState.ClearSelection()
            TXTCity.Text = ""
            TXTPincode.Text = ""
            TXTMobile.Text = ""
            TXTFax.Text = ""
            TXTEmail.Text = ""
        Catch Exc As Exception
            Throw
        End Try

    End Function

    Public Function FnClearParentFrmKeyCtls()
        Try

        Catch Exc As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Clears the branch and agent ID boxes along with their D-prefixed counterparts, plus the DOB,
    ''' tax numbers, address and contact fields. It leaves the agent name, the dropdowns, the limits
    ''' and the hidden fields untouched.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try

            DTXTBrID.Text = ""
            TXTBrID.Text = ""
            DTXTAgentID.Text = ""
            TXTAgentID.Text = ""

            TTDDOB.Text = ""
            TXTPANNO.Text = ""
            TXTGSTNO.Text = ""
            TXTCGSTNO.Text = ""
            TXTSGSTNO.Text = ""
            TXTUTGSTNO.Text = ""
            TXTIGSTNO.Text = ""
            TXTsac.Text = ""
            TXTAddress1.Text = ""
            TXTAddress2.Text = ""
            TXTAddress3.Text = ""
            TXTCity.Text = ""
            TXTPincode.Text = ""
            TXTMobile.Text = ""
            TXTFax.Text = ""
            TXTEmail.Text = ""


        Catch Exc As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Both branches do the same thing: focus goes to TXTAgentName only while it is enabled;
    ''' otherwise no focus is set.
    ''' </summary>
    Public Function FnFocusToFirstCtl()
        Try

            If IsChildPage = True Then
                If TXTAgentName.Enabled = True Then
                    SetFocus("TXTAgentName")
                End If
            Else
                If TXTAgentName.Enabled = True Then
                    SetFocus("TXTAgentName")
                End If
            End If
        Catch Exc As Exception
            Throw
        End Try

    End Function

    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try

        Catch Exc As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Applies one flag to the editable non-key controls. TXTELIGOV, TXTELIPERC, TXTPERC and
    ''' TXTREGNO are not in this list, so they keep whatever enabled state they already had.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try


            TXTAgentName.Enabled = Enabled
            CBOEligible.Enabled = Enabled
            CBOAgentStatus.Enabled = Enabled
            CBONatrserv.Enabled = Enabled
            TXTTDSLimit.Enabled = Enabled
            TXTTDSRate.Enabled = Enabled
            TTDDOB.Enabled = Enabled
            TXTPANNO.Enabled = Enabled
            TXTGSTNO.Enabled = Enabled
            TXTCGSTNO.Enabled = Enabled
            TXTSGSTNO.Enabled = Enabled
            TXTUTGSTNO.Enabled = Enabled
            TXTIGSTNO.Enabled = Enabled
            TXTsac.Enabled = Enabled
            TXTAddress2.Enabled = Enabled
            TXTAddress3.Enabled = Enabled
            TXTAddress1.Enabled = Enabled
            CBOTDSSECTION.Enabled = Enabled
            CBOState.Enabled = Enabled
            TXTLIMIT.Enabled = Enabled
            TXTGlHeadID.Enabled = Enabled
            TXTCity.Enabled = Enabled
            TXTPincode.Enabled = Enabled
            TXTMobile.Enabled = Enabled
            TXTFax.Enabled = Enabled
            TXTEmail.Enabled = Enabled

        Catch Exc As Exception
            Throw
        End Try

    End Function

    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch Exc As Exception
            Throw
        End Try

    End Function
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch Exc As Exception
            Throw
        End Try

    End Function

    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch Exc As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Only TXTBrID and TXTAgentID are toggled. DTXTBrID and DTXTAgentID keep their current state.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try

            TXTBrID.Enabled = Enabled
            TXTAgentID.Enabled = Enabled

        Catch Exc As Exception
            Throw
        End Try

    End Function


    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch Exc As Exception
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Switches the two find controls used for the branch and agent keys. Disabled is the inverse
    ''' of the flag, so Enabled = False gives Disabled = True and the class "finddisabled", while
    ''' Enabled = True gives Disabled = False and the class "find".
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try

            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAgentID.Disabled = Not Enabled
            ' The class attribute is removed before one is added again, so each find control ends
            ' with exactly one class value.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAgentID.Attributes.Remove("Class")

            If (Enabled) Then
                TTFTXTBrID.Attributes.Add("Class", "find") 'Make it as normal
                TTFTXTAgentID.Attributes.Add("Class", "find") 'Make it as normal

            Else


                TTFTXTBrID.Attributes.Add("Class", "finddisabled") 'Make it as disabled
                TTFTXTAgentID.Attributes.Add("Class", "finddisabled") 'Make it as disabled
            End If

        Catch Exc As Exception
            Throw
        End Try
    End Function


End Class
