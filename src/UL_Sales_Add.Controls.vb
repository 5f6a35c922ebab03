' Moves the values of a sales and ledger entry page between its web controls and the shared
' DataSet dsFlds, which is turned into XML for server calls and read back from XML replies.
' FnInitDataset builds four tables with one row each. Each request function first copies the
' screen into dsFlds with FnAssignToDataset, then stamps evDateTime, sends the XML through
' objOMan, parses reply element 1 back into dsFlds and returns element 0. FnRetriveFromDs copies
' dsFlds back onto the controls, and the remaining functions clear, enable or focus groups of
' controls. FnInitDataset must run before any function that reads dsFlds by table name.
#Region " Imports "

Imports System.Data
Imports System.Data.SqlClient
Imports System
Imports System.ComponentModel
Imports System.Math
Imports System.Web
Imports System.Web.Mail
Imports System.IO

Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.DateAndTime

Imports TEXT
Imports TTMsgBox
Imports TTDateFuncWeb

Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.UI

Imports System.Web.Security

#End Region
Partial Public Class UL_Sales_Add
    Inherits System.Web.UI.Page


    '****Pagename     : UL_Sales
    '****Purpose      : To Acpet Sales Details
    '****Date Created : 18/10/2005

#Region "Functions Used In This Class File"

    'FnGetUnauthorise   : To Send data to Unauthorise in OMS
    'FnGetHistoryValues : To get Previous data from OMS when Click on ImgPrev
    'FnGetDraftValues   : To get next data from OMS when Click on ImgNext
    'FnDeleteValues     : Function to Delete 
    'FnInitDataset      : Initialising Dataset
    'FnRetriveFromDs    : Retrieving data Rows from Dataset
    'FnAssignToDataset  : Assigning data to Dateset
    'FnClearParentFrmCtls: Clearing all the Controls in ParentForm
    'FnClearCtls        : Clearing the Controls
    'FnClearParentFrmKeyCtls : Clearing Key Controls in ParentForm.
    'FnClearKeyCtls     : Clearing the Key Controls
    'FnFocusToFirstCtl  : Focusing to first Controls
    'FnEnableCtls       : Enabling the Controls 
    'FnEnableParentFrmBtnCtls: Enabling/Disabling the Button Controls in ParentForm
    'FnEnableBtnCtls    : Enabling/Disabling the Button Controls.
    'FnEnableParentFrmKeyCtls: Enabling/Disabling the Key Controls in ParentForm
    'FnEnableKeyCtls    : Enabling/Disabling the Key Controls
    'FnEnableParentFrmSubKeyCtls: Enabling/Disabling the Key Controls in ParentForm
    'FnEnableSubKeyCtls : Enabling/Disabling the Sub Key Controls
    'FnEnableParentFrmSubCtls: Enabling/Disabling the Sub Controls in ParentForm
    'FnEnableSubCtls    : Enabling/Disabling the Sub Controls
    'FnGetOrSetAddDet   : To get and set number of rows added in Add Details event
#End Region

    ''' <summary>
    ''' The order matters: the screen is copied into dsFlds before the timestamp is set and before
    ''' the XML is built, so the request carries the current values. The reply XML is then parsed
    ''' over dsFlds, and its first element goes back to the caller. FnExecuteTask(False) runs only
    ''' after the reply has been loaded, and only if nothing earlier threw.
    ''' </summary>
    Function FnGetUnauthorised() As String

        Try

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim myReturnString As String() = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Dim bRetValue As Boolean = objXmlMsg.FuncGetXMLString(myReturnString(1), ColnEntVar, dsFlds _
                                      , StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = myReturnString(0)
            FnExecuteTask(False)

        Catch
            ' A bare Throw rethrows the caught exception with its original stack trace, so this
            ' Try adds no handling of its own. The same Catch/Throw pattern repeats in every
            ' function below.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' The body is the same as FnGetUnauthorised, down to the same FnFetchFrmDB call. Any
    ''' difference in what comes back must therefore come from the values already in dsFlds or from
    ''' objOMan.
    ''' </summary>
    Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim myReturnString As String() = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Dim bRetValue As Boolean = objXmlMsg.FuncGetXMLString(myReturnString(1), ColnEntVar, dsFlds _
                                      , StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = myReturnString(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same pipeline as FnGetHistoryValues: copy, stamp, fetch, parse the reply into dsFlds, return
    ''' reply element 0, then FnExecuteTask(False).
    ''' </summary>
    Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim myReturnString As String() = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Dim bRetValue As Boolean = objXmlMsg.FuncGetXMLString(myReturnString(1), ColnEntVar, dsFlds _
                                      , StrRtnErrMsg, StrDetXmlSchema)

            FnGetDraftValues = myReturnString(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
    '***************For Delete******************
    '**************** Function to Delete 
    Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' This is the only request that calls FnDeleteFrmDB instead of FnFetchFrmDB. The rest
            ' of the pipeline, including parsing the reply into dsFlds, is the same as in the
            ' fetch functions.
            Dim myReturnString As String() = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Dim bRetValue As Boolean = objXmlMsg.FuncGetXMLString(myReturnString(1), ColnEntVar, dsFlds _
                                      , StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = myReturnString(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Replaces dsFlds with a new DataSet named DETAIL holding four tables. The column names here
    ''' must match the .Item keys used in FnAssignToDataset and FnRetriveFromDs exactly, or those
    ''' lookups throw. HdrCnt and GetGridRowsCnt are Int32 and InsGrpID is Double; every other
    ''' column, BusnDt and DepreciationAmount included, is String.
    ''' </summary>
    Function FnInitDataset()

        Try

            dsFlds = New DataSet
            Dim dRow As DataRow
            Dim dCol As DataColumnCollection

            '' teller Table 
            dsFlds.DataSetName = "DETAIL"
            ' TBLCONTROL stores the hidden fields and the state of the TTBIntAcctTxn grid: its
            ' XML, header count, totals, deleted records and row count.
            dsFlds.Tables.Add("TBLCONTROL")
            dRow = dsFlds.Tables("TBLCONTROL").NewRow
            ' The row is added before its columns exist. A DataTable fills columns added later
            ' with DBNull for existing rows, so every value stays DBNull until FnAssignToDataset
            ' writes it.
            dsFlds.Tables("TBLCONTROL").Rows.Add(dRow)
            dCol = (dsFlds.Tables("TBLCONTROL")).Columns
            With dCol
                .Add("OprBrID", System.Type.GetType("System.String"))
                .Add("CHKForIDH", System.Type.GetType("System.String"))
                .Add("BOXML", System.Type.GetType("System.String"))
                .Add("HdrCnt", System.Type.GetType("System.Int32"))
                .Add("TotalXML", System.Type.GetType("System.String"))
                .Add("DeletedRec", System.Type.GetType("System.String"))
                .Add("AppropReq", System.Type.GetType("System.String"))
                .Add("PendingApp", System.Type.GetType("System.String"))
                .Add("ActualApp", System.Type.GetType("System.String"))
                .Add("BusnColumns", System.Type.GetType("System.String"))
                .Add("BusnHdnColumns", System.Type.GetType("System.String"))
                .Add("GetGridRowsCnt", System.Type.GetType("System.Int32"))
                .Add("Oprtn", System.Type.GetType("System.String"))
                .Add("TxnSrc", System.Type.GetType("System.String"))
                .Add("ScrID", System.Type.GetType("System.String"))
            End With

            ' This table holds the header fields typed on the screen. Columns with a D prefix are
            ' filled from the DTXT controls and the unprefixed ones from the TXT controls.
            dsFlds.Tables.Add("INT_tInstLdgrHdr")
            dRow = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
            dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(dRow)
            dCol = (dsFlds.Tables("INT_tInstLdgrHdr")).Columns
            With dCol
                .Add("DOprID", System.Type.GetType("System.String"))
                .Add("OprID", System.Type.GetType("System.String"))
                .Add("BusnDt", System.Type.GetType("System.String"))
                .Add("InsGrpID", System.Type.GetType("System.Double"))
                .Add("CyID", System.Type.GetType("System.String"))
                .Add("DBrID", System.Type.GetType("System.String"))
                .Add("BrID", System.Type.GetType("System.String"))
                .Add("DAcctID", System.Type.GetType("System.String"))
                .Add("AcctID", System.Type.GetType("System.String"))
                .Add("PrdID", System.Type.GetType("System.String"))
                .Add("DepreciationAmount", System.Type.GetType("System.String"))

            End With


            ''Teller Control Table
            dsFlds.Tables.Add("TBLCONTROLDEF")
            dRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dRow)
            dCol = (dsFlds.Tables("TBLCONTROLDEF")).Columns
            With dCol
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With

            ''OMTASK Table.
            dsFlds.Tables.Add("TBLOMTASK")
            ' This file never writes TBLOMTASK's columns directly. It only passes dsFlds to
            ' ProcClearOMTaskDS and FnGetOMTaskGroup, which use them.
            dRow = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(dRow)
            dCol = (dsFlds.Tables("TBLOMTASK")).Columns
            With dCol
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
    ''' Copies the controls into row 0 of each table. A table with no rows first gets a new empty
    ''' row, so Rows(0) cannot throw IndexOutOfRangeException. If dsFlds or a table is missing,
    ''' Tables(...) returns Nothing and the .Rows access throws, so FnInitDataset must have run
    ''' first.
    ''' </summary>
    Function FnAssignToDataset()

        Try

            Dim dRow As DataRow

            ''Teller Table .
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrID") = HDNOprBrID.Value.ToString
                .Item("CHKForIDH") = FnRtnBlnValue(CHKCHKForIDH)
                ' The grid state is stored whole: its XML, counts and column lists.
                ' FnRetriveFromDs writes the same properties back in the same form.
                .Item("BOXML") = TTBIntAcctTxn.GetXML
                .Item("HdrCnt") = TTBIntAcctTxn.GetHdrCnt
                .Item("TotalXML") = TTBIntAcctTxn.GetTotalXML
                .Item("DeletedRec") = TTBIntAcctTxn.GetDeletedRec
                .Item("AppropReq") = TTBIntAcctTxn.ShowPending
                .Item("PendingApp") = TTBIntAcctTxn.GetPendingApp
                .Item("ActualApp") = TTBIntAcctTxn.GetActualApp
                .Item("BusnColumns") = TTBIntAcctTxn.BusnColumns
                .Item("BusnHdnColumns") = TTBIntAcctTxn.BusnHdnColumns
                .Item("GetGridRowsCnt") = TTBIntAcctTxn.GetGridRowsCnt
                .Item("Oprtn") = HDNOprtn.Value.ToString
                .Item("TxnSrc") = HDNTxnSrc.Value.ToString
                .Item("ScrID") = HDNScrID.Value.ToString
            End With

            If dsFlds.Tables("INT_tInstLdgrHdr").Rows.Count <= 0 Then
                dRow = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(dRow)
            End If
            With dsFlds.Tables("INT_tInstLdgrHdr").Rows(0)
                .Item("DOprID") = DTXTOprID.Text.ToString
                .Item("OprID") = TXTOprID.Text.ToString
                .Item("BusnDt") = LBLBusnDt.Text.ToString
                .Item("InsGrpID") = TTNInsGrpID.NumericValue
                ' For a DropDownList that has items, SelectedItem falls back to the first item. If
                ' CBOCyID has no items, SelectedItem is Nothing and .Value throws here.
                .Item("CyID") = CBOCyID.SelectedItem.Value.ToString
                .Item("DBrID") = DTXTBrID.Text.ToString
                .Item("BrID") = TXTBrID.Text.ToString
                .Item("DAcctID") = DTXTAcctID.Text.ToString
                .Item("AcctID") = TXTAcctID.Text.ToString
                .Item("PrdID") = HDNPrdID.Value.ToString
                ' The amount is stored as raw text in a String column; nothing here checks that it
                ' is numeric.
                .Item("DepreciationAmount") = TXTDepreAmt.Text.ToString
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dRow)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HDNDynTlBrChange.Value.ToString
                .Item("DisableAll") = HDNDisableAll.Value.ToString
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dRow)
            End If

            ' ProcClearOMTaskDS is called only after TBLOMTASK is sure to have a row, so whatever
            ' it does to row 0 has a row to work on.
            Call ProcClearOMTaskDS(dsFlds)


        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' This is the reverse of FnAssignToDataset. The status labels are filled first, through
    ''' FnRtnColValue. Then each column goes through FnChkDBNull with a type name and lands on its
    ''' control. Missing rows are recreated empty, so a reply that dropped a table's row gives
    ''' DBNull values instead of an index exception.
    ''' </summary>
    Function FnRetriveFromDs()
        Try

            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim dRow As DataRow
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
                FnSetBlnValue(CHKCHKForIDH, FnChkDBNull(.Item("CHKForIDH"), "String"))
                TTBIntAcctTxn.GetXML = FnChkDBNull(.Item("BOXML"), "String")
                ' HdrCnt and GetGridRowsCnt are read with "Int32", matching their column type in
                ' FnInitDataset. The other grid properties are read as "String".
                TTBIntAcctTxn.GetHdrCnt = FnChkDBNull(.Item("HdrCnt"), "Int32")
                TTBIntAcctTxn.GetTotalXML = FnChkDBNull(.Item("TotalXML"), "String")
                TTBIntAcctTxn.GetDeletedRec = FnChkDBNull(.Item("DeletedRec"), "String")
                TTBIntAcctTxn.ShowPending = FnChkDBNull(.Item("AppropReq"), "String")
                TTBIntAcctTxn.GetPendingApp = FnChkDBNull(.Item("PendingApp"), "String")
                TTBIntAcctTxn.GetActualApp = FnChkDBNull(.Item("ActualApp"), "String")
                TTBIntAcctTxn.BusnColumns = FnChkDBNull(.Item("BusnColumns"), "String")
                TTBIntAcctTxn.BusnHdnColumns = FnChkDBNull(.Item("BusnHdnColumns"), "String")
                TTBIntAcctTxn.GetGridRowsCnt = FnChkDBNull(.Item("GetGridRowsCnt"), "Int32")
                HDNOprtn.Value = FnChkDBNull(.Item("Oprtn"), "String")
                HDNTxnSrc.Value = FnChkDBNull(.Item("TxnSrc"), "String")
                HDNScrID.Value = FnChkDBNull(.Item("ScrID"), "String")
            End With

            If dsFlds.Tables("INT_tInstLdgrHdr").Rows.Count <= 0 Then
                dRow = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(dRow)
            End If
            With dsFlds.Tables("INT_tInstLdgrHdr").Rows(0)
                DTXTOprID.Text = FnChkDBNull(.Item("DOprID"), "String")
                TXTOprID.Text = FnChkDBNull(.Item("OprID"), "String")
                LBLBusnDt.Text = FnChkDBNull(.Item("BusnDt"), "String")
                ' InsGrpID is stored as Double but goes back into the control's Text, whereas
                ' FnAssignToDataset read it from NumericValue.
                TTNInsGrpID.Text = FnChkDBNull(.Item("InsGrpID"), "Double")
                CBOCyID.ClearSelection()
                ' A stored CyID that is not in CBOCyID leaves no item selected. ClearSelection on the
                ' line above must run first, because a DropDownList with two selected items throws
                ' when it renders.
                If Not IsNothing(CBOCyID.Items.FindByValue(FnChkDBNull(.Item("CyID"), "String"))) Then CBOCyID.Items.FindByValue(FnChkDBNull(.Item("CyID"), "String")).Selected = True
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DTXTAcctID.Text = FnChkDBNull(.Item("DAcctID"), "String")
                TXTAcctID.Text = FnChkDBNull(.Item("AcctID"), "String")
                HDNPrdID.Value = FnChkDBNull(.Item("PrdID"), "String")
                TXTDepreAmt.Text = FnChkDBNull(.Item("DepreciationAmount"), "String")
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HDNDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dRow)
            End If

            ' FnGetOMTaskGroup runs last, after every field has been restored, and only once
            ' TBLOMTASK is sure to have a row.
            Call FnGetOMTaskGroup(dsFlds)

        Catch
            Throw
        End Try

    End Function


    ''' <summary>
    ''' The Try block has no statements, so calling this function has no effect. The same holds for
    ''' the other ParentFrm functions and for FnEnableBtnCtls.
    ''' </summary>
    Function FnClearParentFrmCtls()

        Try
            'Clearing ParentForm Controls.
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Clears only the non-key entry fields and the hidden fields. The key fields are left to
    ''' FnClearKeyCtls. CBOCyID, TXTBrID, DTXTBrID, LBLBusnDt, HDNOprBrID and HDNPrdID are cleared
    ''' by neither function.
    ''' </summary>
    Function FnClearCtls()

        Try

            DTXTAcctID.Text = ""
            TXTAcctID.Text = ""
            TXTDepreAmt.Text = ""
            ' The grid is cleared unless ToolTxt is "N" after trimming. For example, " N " keeps
            ' the grid's rows, while "" or "A" clears them.
            If Not ToolTxt.Value.Trim() = "N" Then
                TTBIntAcctTxn.Clear()
            End If

            HDNOprtn.Value = ""
            HDNTxnSrc.Value = ""

            HDNScrID.Value = ""

            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HDNDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""

        Catch
            Throw
        End Try

    End Function

    Function FnClearParentFrmKeyCtls()

        Try
            'Clearing Parent Form Key Controls.
        Catch
            Throw
        End Try

    End Function
    Function FnClearKeyCtls()

        Try
            ' CStr(False) gives "False", a string of the same kind FnRetriveFromDs passes to
            ' FnSetBlnValue from the CHKForIDH column.
            Call FnSetBlnValue(CHKCHKForIDH, CStr(False))
            DTXTOprID.Text = ""
            TXTOprID.Text = ""
            TTNInsGrpID.Text = ""

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Both branches do the same thing: focus goes to CBOCyID when it is enabled, whether or not
    ''' this is a child page. When it is disabled, no focus call is made.
    ''' </summary>
    Function FnFocusToFirstCtl()

        Try
            If IsChildPage Then
                If CBOCyID.Enabled Then
                    SetFocus("CBOCyID")
                End If
            Else
                If CBOCyID.Enabled Then
                    SetFocus("CBOCyID")
                End If
            End If
        Catch
            Throw
        End Try

    End Function

    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)

        Try
            'Enabling ParentForm Controls.
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Toggles the editable non-key fields and the grid control. When ToolTxt trims to "U", "H" or
    ''' "V", EnableGrid stays True whatever Enabled is. For example, Enabled=False with ToolTxt "H"
    ''' disables TTBIntAcctTxn but leaves EnableGrid True.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)

        Try
            CBOCyID.Enabled = Enabled
            TXTBrID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
            TTBIntAcctTxn.Enabled = Enabled

            If ToolTxt.Value.Trim() = "U" Or ToolTxt.Value.Trim() = "H" Or ToolTxt.Value.Trim() = "V" Then
                TTBIntAcctTxn.EnableGrid = True
            Else
                TTBIntAcctTxn.EnableGrid = Enabled
            End If

        Catch

            Throw

        End Try

    End Function

    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)

        Try
            'Enabling / Disableing ParentForm Button Controls.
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

            'Enabling Parent form KeyControls.
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Toggles the key entry controls, including the business-date label. DTXTOprID is not touched
    ''' here.
    ''' </summary>
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)

        Try
            CHKCHKForIDH.Enabled = Enabled
            TXTOprID.Enabled = Enabled

            LBLBusnDt.Enabled = Enabled
            TTNInsGrpID.Enabled = Enabled

        Catch

            Throw

        End Try

    End Function

    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)

        Try
            'Enabling / Disableing Parent Form SubkeyControls.
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Sets the find buttons for the key fields to match Enabled. The Class attribute is removed
    ''' before it is added, so each button ends with one value: "find" when enabled, "finddisabled"
    ''' when not.
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)

        Try
            TTFTTNInsGrpID.Disabled = Not Enabled
            TTFTXTOprID.Disabled = Not Enabled
            TTFTTNInsGrpID.Attributes.Remove("Class")
            TTFTXTOprID.Attributes.Remove("Class")
            If Enabled Then
                TTFTTNInsGrpID.Attributes.Add("Class", "find")
                TTFTXTOprID.Attributes.Add("Class", "find")
            Else
                TTFTTNInsGrpID.Attributes.Add("Class", "finddisabled")
                TTFTXTOprID.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try

    End Function

    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)

        Try
            'Enabling / Disableing ParentForm Subcontrols.
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Same scheme as FnEnableSubKeyCtls, applied to the find buttons for TXTBrID and TXTAcctID
    ''' that FnEnableCtls toggles.
    ''' </summary>
    Function FnEnableSubCtls(ByVal Enabled As Boolean)

        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            If Enabled Then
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

    'Get or set the Functions 
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        ' Only the set path does anything: it copies column CtlName of row 0 in table TableName
        ' into Hdnxml. With SetXml False, the call has no effect. TableName must name a table in
        ' dsFlds that has at least one row, or the lookup throws.
        Try
            If SetXml Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If

        Catch
            Throw
        End Try

    End Function

End Class
