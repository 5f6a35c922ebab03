' Keeps the page's controls and the DataSet dsFlds in step, and sends the page's data to the
' server and reads the reply. FnInitDataset builds six tables with one row each. FnAssignToDataset
' copies control values into row 0 of each table, FnRetriveFromDs copies them back, and
' FnClearDataset and FnClearCtls reset each side. FnExecuteValues, FnPrintValues and
' FnUIEventRtnFuncs run the same sequence: fill the dataset, stamp evDateTime, build XML through
' objXmlMsg, send it through objOMan, parse the reply back into dsFlds, then call
' FnExecuteTask(False). FnShowNonKeyFlds switches key and non-key controls in opposite directions
' and then picks where focus goes.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
'--This class will have all page specific functions like Dataset Initialization,Assigning data to Dataset, Retrieving Data from Dataset and Manipulating methods
Partial Class UL_Cus_OthBnkAcct_Add
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Replaces dsFlds with a new DataSet, so anything it held before is dropped. Each table gets
    ''' its row before its columns are added; adding a column to a table that already has rows gives
    ''' those rows DBNull in that column, which is why readers pass every cell through FnChkDBNull.
    ''' </summary>
    Function FnInitDataset()
        Try
            dsFlds = New DataSet
            ' The DataSet name becomes the root element name when the set is written out as XML.
            dsFlds.DataSetName = "DETAIL"

            ' Holds the parent key pair: the branch id shown in DTXTBrId and the one typed in
            ' TXTBrId.
            dsFlds.Tables.Add("CUS_tCusMst")
            Dim dr As DataRow
            dr = dsFlds.Tables("CUS_tCusMst").NewRow
            dsFlds.Tables("CUS_tCusMst").Rows.Add(dr)
            Dim dcOthBnkAcctParent As DataColumnCollection
            dcOthBnkAcctParent = dsFlds.Tables("CUS_tCusMst").Columns
            With dcOthBnkAcctParent
                .Add("DBrId", Type.GetType("System.String"))
                .Add("BrId", Type.GetType("System.String"))
            End With

            ' Holds the single bank-account record the page edits. Every column is a string,
            ' including the start date and the primary-account flag.
            dsFlds.Tables.Add("CUS_tOthBnkAcct")
            Dim dr1 As DataRow
            dr1 = dsFlds.Tables("CUS_tOthBnkAcct").NewRow
            dsFlds.Tables("CUS_tOthBnkAcct").Rows.Add(dr1)
            Dim dc As DataColumnCollection
            dc = dsFlds.Tables("CUS_tOthBnkAcct").Columns
            With dc
                .Add("DCusId", Type.GetType("System.String"))
                .Add("CusId", Type.GetType("System.String"))
                .Add("BnkName", Type.GetType("System.String"))
                .Add("BnkBranch", Type.GetType("System.String"))
                .Add("AcctType", Type.GetType("System.String"))
                .Add("AcctNo", Type.GetType("System.String"))
                .Add("StDate", Type.GetType("System.String"))
                .Add("PrimaryAcct", Type.GetType("System.String"))
            End With

            ' GRID DATASET STARTS

            dsFlds.Tables.Add("SAM_tAddDetl")
            ' Holds the address grid's state as strings taken from GRDAddress, plus a record
            ' count.
            Dim drAddress As DataRow
            drAddress = dsFlds.Tables("SAM_tAddDetl").NewRow
            dsFlds.Tables("SAM_tAddDetl").Rows.Add(drAddress)
            Dim dcGrid As DataColumnCollection
            dcGrid = dsFlds.Tables("SAM_tAddDetl").Columns
            With dcGrid
                .Add("Address_GrdXml", Type.GetType("System.String"))
                .Add("Address_TotXml", Type.GetType("System.String"))
                .Add("Address_DelRows", Type.GetType("System.String"))
                ' Only this column is Int32, so FnClearDataset resets it with 0 rather than "",
                ' and FnRetriveFromDs asks FnChkDBNull for "Int32" here.
                .Add("Address_GridRecCnt", Type.GetType("System.Int32"))


            End With

            ' GRID DATASET ENDS

            '-----Adding Application Control Definition Columns
            dsFlds.Tables.Add("TBLCONTROL")
            ' Holds the business date and operating branch taken from hidden fields.
            Dim drCtrlDef As DataRow
            drCtrlDef = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(drCtrlDef)
            Dim dcCtrlDef As DataColumnCollection
            dcCtrlDef = dsFlds.Tables("TBLCONTROL").Columns
            With dcCtrlDef
                .Add("BusnsDt", Type.GetType("System.String"))
                .Add("OprBrID", Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("TBLCONTROLDEF")
            ' Holds HDU_PK_ID, URL and DynTlBrChange, which are copied to and from hidden fields
            ' of the same names.
            Dim drCtrlDef1 As DataRow
            drCtrlDef1 = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drCtrlDef1)
            Dim dcCtrlDef1 As DataColumnCollection
            dcCtrlDef1 = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dcCtrlDef1
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
            End With
            '-----Adding OMTASK Table Columns for Button,Checkbox,Combobox AND Radiobutton(temp) state
            dsFlds.Tables.Add("TBLOMTASK")
            ' Holds control-state flags keyed by control id. Only one row is created here;
            ' ProcClearOMTaskDS and FnGetOMTaskGroup receive the whole dataset and work on this
            ' table.
            Dim drTblOMTask As DataRow
            drTblOMTask = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(drTblOMTask)
            Dim dcTblOMTask As DataColumnCollection
            dcTblOMTask = dsFlds.Tables("TBLOMTASK").Columns
            With dcTblOMTask
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))
            End With
        Catch
            ' A bare Throw passes the exception on with its stack trace unchanged. Every method
            ' below uses the same pattern, so failures reach the caller.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the current control values into row 0 of each table. It must run before the dataset
    ''' is turned into XML, and the three send methods call it first.
    ''' </summary>
    Function FnAssignToDataset()
        Try
            ' If the table holds no rows, a blank row is added so that Rows(0) below cannot fail.
            ' The same guard comes before every Rows(0) access in this class.
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                Dim dr As DataRow
                dr = dsFlds.Tables("CUS_tCusMst").NewRow
                dsFlds.Tables("CUS_tCusMst").Rows.Add(dr)
            End If
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                .Item("DBrId") = DTXTBrId.Text.ToString
                .Item("BrId") = TXTBrId.Text.ToString
            End With

            If dsFlds.Tables("CUS_tOthBnkAcct").Rows.Count <= 0 Then
                Dim dr As DataRow
                dr = dsFlds.Tables("CUS_tOthBnkAcct").NewRow
                dsFlds.Tables("CUS_tOthBnkAcct").Rows.Add(dr)
            End If
            With dsFlds.Tables("CUS_tOthBnkAcct").Rows(0)
                .Item("DCusId") = DTXTCusId.Text.ToString
                .Item("CusId") = TXTCusId.Text.ToString
                .Item("BnkName") = TXTBnkName.Text.ToString
                .Item("BnkBranch") = TXTBnkBranch.Text.ToString
                ' Stores the selected item's Value rather than its text. FnRetriveFromDs finds the
                ' item again by this same value.
                .Item("AcctType") = CBOAcctType.SelectedItem.Value.ToString
                .Item("AcctNo") = TXTAcctNo.Text.ToString
                .Item("StDate") = TTDStDate.Text.ToString

                ' FnRtnBlnValue turns the checkbox state into the value stored in this string
                ' column; FnSetBlnValue in FnRetriveFromDs reverses it.
                .Item("PrimaryAcct") = FnRtnBlnValue(CHKPrimaryAcct)
            End With


            'THIS IS FOR GRID DATASET

            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                Dim drAddress As DataRow
                drAddress = dsFlds.Tables("SAM_tAddDetl").NewRow
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(drAddress)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                ' The grid's XML, totals XML, deleted rows and record count are read from
                ' GRDAddress members. FnRetriveFromDs assigns the same members to restore the
                ' grid.
                .Item("Address_GrdXml") = GRDAddress.GetGridXml
                .Item("Address_TotXml") = GRDAddress.GetTotXml
                .Item("Address_DelRows") = GRDAddress.GetDelRows
                .Item("Address_GridRecCnt") = GRDAddress.GetRecCnt
            End With

            '-----For Assigning Values to Dataset
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drctrldef As DataRow
                drctrldef = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drctrldef)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' Hidden fields carry these control values across postbacks; they are copied here
                ' so they travel with the request.
                .Item("BusnsDt") = HDNBusnsDt.Value.ToString
                .Item("OprBrID") = HDNOprBrID.Value.ToString
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drctrldef1 As DataRow
                drctrldef1 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drctrldef1)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
            End With
            ' Only makes sure the OMTASK row exists; no control values are written into it here.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drOMTask As DataRow
                drOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drOMTask)
            End If
            '-----Calling Function to Process OMTASK Table for Applying ENABLE,READONLY,FOCUSTOCTRL,CLEARCTL,VISIBLE STATES etc
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Does the reverse of FnAssignToDataset: row 0 of each table is written back into its control.
    ''' It first fills the status-bar elements from the ev* entries read through FnRtnColValue.
    ''' </summary>
    Function FnRetriveFromDs()
        Try
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                Dim dr As DataRow
                dr = dsFlds.Tables("CUS_tCusMst").NewRow
                dsFlds.Tables("CUS_tCusMst").Rows.Add(dr)
            End If
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                ' FnChkDBNull is given the expected type name so that a DBNull cell can be turned
                ' into a value the control can take.
                DTXTBrId.Text = FnChkDBNull(.Item("DBrId"), "String")
                TXTBrId.Text = FnChkDBNull(.Item("BrId"), "String")
            End With

            If dsFlds.Tables("CUS_tOthBnkAcct").Rows.Count <= 0 Then
                Dim dr As DataRow
                dr = dsFlds.Tables("CUS_tOthBnkAcct").NewRow
                dsFlds.Tables("CUS_tOthBnkAcct").Rows.Add(dr)
            End If
            With dsFlds.Tables("CUS_tOthBnkAcct").Rows(0)
                DTXTCusId.Text = FnChkDBNull(.Item("DCusId"), "String")
                TXTCusId.Text = FnChkDBNull(.Item("CusId"), "String")
                TXTBnkName.Text = FnChkDBNull(.Item("BnkName"), "String")
                TXTBnkBranch.Text = FnChkDBNull(.Item("BnkBranch"), "String")
                ' Clears the old selection first so that the list does not end up with both the
                ' old and the new item marked as selected.
                CBOAcctType.ClearSelection()
                ' Selects the item whose Value equals the stored AcctType, the same value
                ' FnAssignToDataset saved.
                CBOAcctType.Items.FindByValue(FnChkDBNull(.Item("AcctType"), "String")).Selected = True
                TXTAcctNo.Text = FnChkDBNull(.Item("AcctNo"), "String")
                TTDStDate.Text = FnChkDBNull(.Item("StDate"), "String")
                FnSetBlnValue(CHKPrimaryAcct, FnChkDBNull(.Item("PrimaryAcct"), "String"))
            End With

            'THIS IS FOR GRID DATASET
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                Dim drAddress As DataRow
                drAddress = dsFlds.Tables("SAM_tAddDetl").NewRow
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(drAddress)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                GRDAddress.GetGridXml = FnChkDBNull(.Item("Address_GrdXml"), "String")
                GRDAddress.GetTotXml = FnChkDBNull(.Item("Address_TotXml"), "String")
                GRDAddress.GetDelRows = FnChkDBNull(.Item("Address_DelRows"), "String")
                ' The count column is Int32, so "Int32" is passed instead of "String".
                GRDAddress.GetRecCnt = FnChkDBNull(.Item("Address_GridRecCnt"), "Int32")
            End With
            '-----Retrieving Values From Dataset
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drctrldef As DataRow
                drctrldef = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drctrldef)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                HDNBusnsDt.Value = FnChkDBNull(.Item("BusnsDt"), "String")
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drctrldef1 As DataRow
                drctrldef1 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drctrldef1)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drOMTask As DataRow
                drOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drOMTask)
            End If
            '-----Calling Function to retrieve the Value Of OMTASK Table Specific Columns(CTLID,ENABLE,READONLY,VISIBLE,ROWHIDE) from Dataset
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function

    Function FnClearParentFrmCtls()
        'This function will clear all the values on   Parent Form controls
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Resets the non-key controls, the grid and most hidden fields. The key ids are left alone;
    ''' FnClearParentFrmKeyCtls clears those. HDNOprBrID is not cleared here, and HDNAcctTypeHdn is
    ''' cleared although it has no dataset column.
    ''' </summary>
    Function FnClearCtls()
        Try
            ' The grid is cleared through its own ClearGrid method rather than by resetting its
            ' XML members one by one.
            GRDAddress.ClearGrid()

            '----TextBoxes
            TXTBnkName.Text = ""
            TXTBnkBranch.Text = ""

            '----DDL's
            CBOAcctType.ClearSelection()
            ' Both the account number and the start date are text controls, so they are cleared to
            ' "".
            TXTAcctNo.Text = ""
            TTDStDate.Text = ""

            '----CheckBoxes
            FnSetBlnValue(CHKPrimaryAcct, False)

            '----Hiddens
            HDNAcctTypeHdn.Value = ""
            HDNBusnsDt.Value = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Clears both halves of each key pair, the D-prefixed text box and the plain one, for branch
    ''' and for customer.
    ''' </summary>
    Function FnClearParentFrmKeyCtls()
        Try
            '----DTextBoxes
            DTXTBrId.Text = ""
            TXTBrId.Text = ""

            '----DTextBoxes
            DTXTCusId.Text = ""
            TXTCusId.Text = ""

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

    ''' <summary>
    ''' On both child and standalone pages, focus goes to TXTBnkName, and only while that box is
    ''' enabled.
    ''' </summary>
    Function FnFocusToFirstCtl()
        Try
            If IsChildPage = True Then
                If TXTBnkName.Enabled Then
                    SetFocus("TXTBnkName")
                End If
            Else
                If TXTBnkName.Enabled Then
                    SetFocus("TXTBnkName")
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Turns every non-key input on or off together with the address grid and its add button.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try

            '----SS_GRID
            GRDAddress.Enabled = Enabled
            ' The add button is an HTML control, so it has a Disabled flag; the value is inverted
            ' to match Enabled.
            btnAddToGRDAddress.Disabled = (Not Enabled)

            '----TextBoxes
            TXTBnkName.Enabled = Enabled
            TXTBnkBranch.Enabled = Enabled

            '----DDL's
            CBOAcctType.Enabled = Enabled

            TXTAcctNo.Enabled = Enabled

            TTDStDate.Enabled = Enabled

            '----CheckBoxes
            CHKPrimaryAcct.Enabled = Enabled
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

    ''' <summary>
    ''' Turns on or off the two key text boxes that identify the branch and the customer.
    ''' </summary>
    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
            '----DTextBoxes
            TXTBrId.Enabled = Enabled
            TXTCusId.Enabled = Enabled

        Catch
            Throw
        End Try
    End Function

    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Turns the lookup buttons beside the key boxes on or off and swaps their CSS class to match.
    ''' </summary>
    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
            '----DTextBox Combo Look Be
            TTFTXTCusId.Disabled = (Not Enabled)
            TTFTXTBrId.Disabled = (Not Enabled)

            ' The existing Class attribute is removed first, so only the class chosen below is
            ' left on each button.
            TTFTXTCusId.Attributes.Remove("Class")
            TTFTXTBrId.Attributes.Remove("Class")

            If Enabled Then
                ' "find" goes with enabled lookups and "finddisabled" with disabled ones, keeping
                ' the look in line with the Disabled flag set above.
                TTFTXTCusId.Attributes.Add("Class", "find")
                TTFTXTBrId.Attributes.Add("Class", "find")
            Else
                TTFTXTCusId.Attributes.Add("Class", "finddisabled")
                TTFTXTBrId.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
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
    ''' Only when SetXml is True does it copy row 0's CtlName cell from table TableName into Hdnxml.
    ''' With False nothing changes. The named table and column must exist in dsFlds.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                ' The cell is assigned directly to the hidden field's Value, without FnChkDBNull.
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks row 0 of each table instead of removing rows, so the single-row layout stays in place
    ''' for the next assign or retrieve. Text columns get "" and the Int32 grid count gets 0.
    ''' </summary>
    Function FnClearDataset()
        Try

            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                Dim drParent As DataRow
                drParent = dsFlds.Tables("CUS_tCusMst").NewRow
                dsFlds.Tables("CUS_tCusMst").Rows.Add(drParent)
            End If
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                .Item("DBrId") = ""
                .Item("BrId") = ""
            End With


            If dsFlds.Tables("CUS_tOthBnkAcct").Rows.Count <= 0 Then
                Dim dr As DataRow
                dr = dsFlds.Tables("CUS_tOthBnkAcct").NewRow
                dsFlds.Tables("CUS_tOthBnkAcct").Rows.Add(dr)
            End If
            With dsFlds.Tables("CUS_tOthBnkAcct").Rows(0)
                .Item("DCusId") = ""
                .Item("CusId") = ""
                .Item("BnkName") = ""
                .Item("BnkBranch") = ""
                .Item("AcctType") = ""
                .Item("AcctNo") = ""
                .Item("StDate") = ""
                .Item("PrimaryAcct") = ""
            End With

            'THIS IS FOR GRID DATASET
            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                Dim drAddress As DataRow
                drAddress = dsFlds.Tables("SAM_tAddDetl").NewRow
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(drAddress)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                .Item("Address_GrdXml") = ""
                .Item("Address_TotXml") = ""
                .Item("Address_DelRows") = ""
                .Item("Address_GridRecCnt") = 0
            End With

            '-----For Assigning Values to Dataset
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drctrldef As DataRow
                drctrldef = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drctrldef)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("BusnsDt") = ""
                .Item("OprBrID") = ""
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drctrldef1 As DataRow
                drctrldef1 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drctrldef1)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drOMTask As DataRow
                drOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drOMTask)
            End If
            '-----Calling Function to Process OMTASK Table for Applying ENABLE,READONLY,FOCUSTOCTRL,CLEARCTL,VISIBLE STATES etc
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Puts the page into one of two modes. In non-key mode (True) the editable fields are on and
    ''' the key fields are off; in key mode (False) it is the other way round. For example, on a
    ''' standalone page True turns on TXTBnkName and the grid, turns off TXTBrId, TXTCusId and their
    ''' lookups, and focuses TXTBnkName; False does the opposite and focuses TXTBrId.
    ''' </summary>
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        '---This function will send only those fields which are allowed as changeable by End user
        Try
            ' On a child page all parent-form controls are turned off whatever the mode, so the
            ' parent's key cannot be changed from here.
            If IsChildPage = True Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not (ShwNonKeyflds))
                FnEnableParentFrmSubKeyCtls(Not (ShwNonKeyflds))
            End If
            ' The page's own control groups follow the mode on both page types: non-key groups get
            ' the flag and key groups get its inverse.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not (ShwNonKeyflds))
            FnEnableSubKeyCtls(Not (ShwNonKeyflds))

            ' When IsSetFocus is False, the enabling still happens but focus is left where it was.
            If IsSetFocus = True Then
                If ShwNonKeyflds = True Then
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
    ''' Moves focus to the first key field. On a child page it sets no focus, because
    ''' FnShowNonKeyFlds has turned the parent key fields off there.
    ''' </summary>
    Function FnFocusToFirstKCtl()
        Try
            If IsChildPage = True Then
            Else
                If TXTBrId.Enabled Then
                    SetFocus("TXTBrId")
                End If
            End If
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Sends the page's data to the server and reloads the reply. The order matters: the dataset
    ''' must be filled and time-stamped before it is turned into XML, and the reply must be parsed
    ''' before FnExecuteTask runs.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            '-----Calling Function to assign Dataset
            FnAssignToDataset()

            ' Writes the current timestamp, in Global_asax.DateFormat, into the evDateTime entry
            ' before the XML is built, so the request carries it.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            '-----Calling ServerMethods for Generating Xml from Scratch and Xml Based On UITRansfers
            Dim strValueSplit() As String
            ' FuncSetXMLString builds the request from ColnEntVar and dsFlds and records problems
            ' in StrErrMsg. FnSetToDB returns an array whose element 0 is the record status and
            ' element 1 the reply XML.
            strValueSplit = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            '-----Calling Function to get the Diiferent Table , Column Values from Response xml and convert into dataset
            objXmlMsg.FuncGetXMLString(strValueSplit(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            '-----Return Value(Rec Status) of this function will be assigned to the  ColnEntVar variable
            FnExecuteValues = strValueSplit(0)

            ' Runs after the dataset has been refreshed from the reply.
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Runs the same sequence as FnExecuteValues and calls the same FnSetToDB, returning element 0
    ''' of its result.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            '-----Calling Function to assign Dataset
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            '-----Calling ServerMethods for Generating Xml from Scratch and Xml Based On UITRansfers
            Dim strValueSplit() As String
            strValueSplit = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            '-----Calling Function to get the Diiferent Table , Column Values from Response xml and convert into dataset
            objXmlMsg.FuncGetXMLString(strValueSplit(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            '-----Return Value(Rec Status) of this function will be assigned to the  ColnEntVar variable
            FnPrintValues = strValueSplit(0)

            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Runs the same sequence, but sends the request through FnCallFrmUIEvent together with the
    ''' name of the control and the event that caused it, and returns the record status as a String.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            '-----Calling Function to assign Dataset
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            '-----Calling ServerMethods for Generating Xml from Scratch and Xml Based On UITRansfers
            Dim strValueSplit() As String
            ' CtlName and EventName are passed with the XML so the server call receives which
            ' control and which event to handle. blnAllowOverride is passed as in the other two
            ' send methods.
            strValueSplit = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            '-----Calling Function to get the Diiferent Table , Column Values from Response xml and convert into dataset
            objXmlMsg.FuncGetXMLString(strValueSplit(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            '-----Return Value(Rec Status) of this function will be assigned to the  ColnEntVar variable
            FnUIEventRtnFuncs = strValueSplit(0)

            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

End Class
