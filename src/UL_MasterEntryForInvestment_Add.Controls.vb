' Moves an investment master entry between the page's controls and the DataSet dsFlds, which is
' exchanged with objOMan as XML. FnInitDataset builds three one-row tables: TBLCONTROL holds the
' entry fields, TBLCONTROLDEF holds hidden page state, and TBLOMTASK holds per-control display
' settings. FnAssignToDataset copies the controls into row 0 of each table, FnRetriveFromDs copies
' them back, and the clear and enable methods reset or lock them. Each round trip (save, print, UI
' event, page init) stamps evDateTime, serializes dsFlds, sends it to objOMan and reloads dsFlds
' from the returned XML. FnExecuteTask(False) runs after each reload.
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports TTUTILITY
Imports System.Xml.Serialization
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.Control
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Microsoft.VisualBasic
Imports System.DBNull
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.Web
Imports Microsoft.Web.UI
Imports Microsoft.Web.UI.WebControls
Imports System.Drawing
Imports System.Web.HttpServerUtility
Imports System.Exception
Imports System.Web.Security.AntiXss
Imports TTRegEx
Imports Tfinance_AD.Tfin
Imports System.Math

Partial Public Class UL_MasterEntryForInvestment_Add
    Inherits System.Web.UI.Page

#Region  "Code for Initiating DataSet"
    ''' <summary>
    ''' Builds dsFlds from scratch and must run before any other method here touches dsFlds, because
    ''' they all index the tables by name and read Rows(0).
    ''' </summary>
    Function FnInitDataset() 
        Dim cols As DataColumnCollection
        Dim rows As DataRow
        Try 
            ''INITIATES A DATASET WITH TABLES AND COLUMNS.
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"

            'TABLE.ADD 2
            dsFlds.Tables.Add("TBLCONTROL")
            ' The single row is added before the columns exist, so ADO.NET gives that row DBNull
            ' for every column added afterwards; FnRetriveFromDs passes each value through
            ' FnChkDBNull for this reason.
            rows = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(rows)
            'COLUMN.ADD
            cols = dsFlds.Tables("TBLCONTROL").Columns

            With cols
                ' Dates, periods and the hidden values are kept as raw text, exactly as the
                ' controls hold them, so no date or integer parsing happens on this side.
                .Add("AcctID", System.Type.GetType("System.String"))
                .Add("OprBrID", System.Type.GetType("System.String"))
                .Add("NameOfSecurity", System.Type.GetType("System.String"))
                .Add("NameOftheInstitution", System.Type.GetType("System.String"))
                .Add("Address", System.Type.GetType("System.String"))
                .Add("DateOfIssue", System.Type.GetType("System.String"))
                .Add("DateOfPurchase", System.Type.GetType("System.String"))
                .Add("PeriodInDays", System.Type.GetType("System.String"))
                .Add("PeriodInMonths", System.Type.GetType("System.String"))
                .Add("PeriodInYears", System.Type.GetType("System.String"))
                ' These four columns and ROI are typed Double, so any value written to them must
                ' convert to a number; FnClearDataset writes 0 to them rather than "" for that
                ' reason.
                .Add("NoOfUnits", System.Type.GetType("System.Double"))
                .Add("FaceValue", System.Type.GetType("System.Double"))
                .Add("Price", System.Type.GetType("System.Double"))
                .Add("AmtOfInvestment", System.Type.GetType("System.Double"))
                .Add("TxnDate", System.Type.GetType("System.String"))
                .Add("intparameters", System.Type.GetType("System.String"))
                .Add("ROI", System.Type.GetType("System.Double"))
                .Add("InterestParameters", System.Type.GetType("System.String"))
                .Add("DateOfMaturity", System.Type.GetType("System.String"))
            End With
            'TABLE.ADD 3
            dsFlds.Tables.Add("TBLCONTROLDEF")
            rows = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(rows)
            'COLUMN.ADD
            cols = dsFlds.Tables("TBLCONTROLDEF").Columns

            With cols
                ' These columns carry hidden page state (HDN_HDU_PK_ID, HDN_URL, HdnDynTlBrChange,
                ' HDNDisableAll) through the round trip alongside the entry fields.
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With
            ''COLUMNS ADDED FOR USE WITH ONE METHOD SECURITY
            dsFlds.Tables.Add("TBLOMTASK")
            rows = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(rows)

            cols = dsFlds.Tables("TBLOMTASK").Columns
            With cols
                ' Each column names a per-control setting; the row is filled by ProcClearOMTaskDS
                ' and read back by FnGetOMTaskGroup.
                .Add("CTLID", System.Type.GetType("System.String"))
                .Add("ENABLE", System.Type.GetType("System.String"))
                .Add("VISIBLE", System.Type.GetType("System.String"))
                .Add("READONLY", System.Type.GetType("System.String"))
                .Add("ROWHIDE", System.Type.GetType("System.String"))
                .Add("CLEARCTL", System.Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", System.Type.GetType("System.String"))
            End With
'-------- User Defined Block Begin AV PR_TW_Temp_ID = dataset initiation:2 FAvcOac ------
        
'-------- User Defined Block End AV PR_TW_Temp_ID = dataset initiation:2 FAvcOac ------
        Catch ex As Exception
            ' A bare Throw rethrows the same exception with its original stack trace, so callers
            ' see where the failure actually happened; every method in this file uses this
            ' pattern.
            Throw
        End Try
    End Function
#End Region

#Region "Code for assigning Data to DataSet"
    ''' <summary>
    ''' Copies the current control values into row 0 of each table, ready for FuncSetXMLString to
    ''' serialize; all four round-trip methods except FnPageInitFuncs call this first.
    ''' </summary>
    Function FnAssignToDataset()
        Try
            ''START WRITING CODING HERE

            Dim rowcntrol As DataRow
            Dim rowcntrolDef As DataRow
            Dim rowomTask As DataRow
            ' Guarantees that Rows(0) exists even if the table was emptied or rebuilt after
            ' FnInitDataset, so the indexing below cannot fail on an empty table.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                rowcntrol = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(rowcntrol)
            End If
            rowcntrol = dsFlds.Tables("TBLCONTROL").Rows(0)


        ' AcctID is the key field; it is the only value taken from a control that FnClearCtls
        ' leaves alone and FnClearKeyCtls clears.
        rowcntrol("AcctID") = CType(TXTAcctID, TextBox).Text.ToString() 'TTMTextBox.TT_ID
        rowcntrol("OprBrID") = CType(HDNOprBrID.Value.ToString(), String) 'TTMTextBox.TT_ID
        rowcntrol("NameOfSecurity") = CType(TXTNameOfSecurity, TextBox).Text.ToString() 'TTMTextBox.TT_ID
        rowcntrol("NameOftheInstitution") = CType(TXTNameOftheInstitution, TextBox).Text.ToString() 'TTMTextBox.TT_ID
        ' The address travels in a hidden field rather than a visible text box, and ADDAddress is
        ' the button that FnEnableCtls and FnEnableBtnCtls toggle next to it.
        rowcntrol("Address") = CType(HDNHdnAddress.Value.ToString(), String) 'TTMHidden.TT_ID
        rowcntrol("DateOfIssue") = CType(TTDDateOfIssue.Text.ToString(), String) 'TTMDate.TT_ID
        rowcntrol("DateOfPurchase") = CType(TTDDateOfPurchase.Text.ToString(), String) 'TTMDate.TT_ID
        rowcntrol("PeriodInDays") = CType(TXTPeriodInDays, TextBox).Text.ToString() 'TTMTextBox.TT_ID
        rowcntrol("PeriodInMonths") = CType(TXTPeriodInMonths, TextBox).Text.ToString() 'TTMTextBox.TT_ID
        rowcntrol("PeriodInYears") = CType(TXTPeriodInYears, TextBox).Text.ToString() 'TTMTextBox.TT_ID
        ' Numbers are read through NumericValue, not Text, so the Double columns receive a numeric
        ' value; on the way back FnRetriveFromDs writes them through Text.
        rowcntrol("NoOfUnits") = TTNNoOfUnits.NumericValue
        rowcntrol("FaceValue") = TTNFaceValue.NumericValue
        rowcntrol("Price") = TTNPrice.NumericValue
        rowcntrol("AmtOfInvestment") = TTNAmtOfInvestment.NumericValue
        rowcntrol("TxnDate") = CType(TTDTxnDate.Text.ToString(), String) 'TTMDate.TT_ID
        rowcntrol("intparameters") = CType(HDNintparameters.Value.ToString(), String) 'TTMHidden.TT_ID
        rowcntrol("ROI") = TTNROI.NumericValue
        rowcntrol("DateOfMaturity") = CType(TTDDateOfMaturity.Text.ToString(), String) 'TTMDate.TT_ID


            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                rowcntrolDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(rowcntrolDef)
            End If
            rowcntrolDef = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ' Hidden values are stored as strings with no conversion, so an empty hidden field
            ' becomes "" and never DBNull.
            rowcntrolDef("HDU_PK_ID") = CType(HDN_HDU_PK_ID.Value.ToString(), String)
            rowcntrolDef("URL") = CType(HDN_URL.Value.ToString(), String)
            rowcntrolDef("DynTlBrChange") = CType(HdnDynTlBrChange.Value.ToString(), String)
            rowcntrolDef("DisableAll") = CType(HDNDisableAll.Value.ToString(), String)


            ' Only makes sure a TBLOMTASK row exists; ProcClearOMTaskDS then resets the control
            ' settings before the dataset is sent.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                rowomTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(rowomTask)
            End If

            ProcClearOMTaskDS(dsFlds)

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Code for retrieving data from dataset"
    ''' <summary>
    ''' Reverse of FnAssignToDataset: it fills the status labels from the entity values, then copies
    ''' row 0 of each table back into the controls, normally after FuncGetXMLString has reloaded
    ''' dsFlds.
    ''' </summary>
    Function FnRetriveFromDs()
        Try

            ' InnerText HTML-encodes the value, so status text coming back from the server is
            ' shown literally and is not treated as markup.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim rowcntrol As DataRow
            Dim rowcntrolDef As DataRow
            Dim rowomTask As DataRow
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                rowcntrol = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(rowcntrol)
            End If
            rowcntrol = dsFlds.Tables("TBLCONTROL").Rows(0)

         ' FnChkDBNull with "String" stands in for DBNull, so columns that were never filled do
         ' not break the String conversion.
         CType(TXTAcctID, TextBox).Text = CType(FnChkDBNull(rowcntrol("AcctID"), "String"), String) 'TTMTextBox.TT_ID
        HDNOprBrID.Value = CType(FnChkDBNull(rowcntrol("OprBrID"), "String"), String) 'TTMTextBox.TT_ID
        CType(TXTNameOfSecurity, TextBox).Text = CType(FnChkDBNull(rowcntrol("NameOfSecurity"), "String"), String) 'TTMTextBox.TT_ID
        CType(TXTNameOftheInstitution, TextBox).Text = CType(FnChkDBNull(rowcntrol("NameOftheInstitution"), "String"), String) 'TTMTextBox.TT_ID
        HDNHdnAddress.Value = CType(FnChkDBNull(rowcntrol("Address"), "String"), String) 'TTMHidden.TT_ID
        TTDDateOfIssue.Text = CType(FnChkDBNull(rowcntrol("DateOfIssue"), "String"), String) 'TTMDate.TT_ID
        TTDDateOfPurchase.Text = CType(FnChkDBNull(rowcntrol("DateOfPurchase"), "String"), String) 'TTMDate.TT_ID
        CType(TXTPeriodInDays, TextBox).Text = CType(FnChkDBNull(rowcntrol("PeriodInDays"), "String"), String) 'TTMTextBox.TT_ID
        CType(TXTPeriodInMonths, TextBox).Text = CType(FnChkDBNull(rowcntrol("PeriodInMonths"), "String"), String) 'TTMTextBox.TT_ID
        CType(TXTPeriodInYears, TextBox).Text = CType(FnChkDBNull(rowcntrol("PeriodInYears"), "String"), String) 'TTMTextBox.TT_ID
        ' Double values are turned into text through CType, which follows the current culture; for
        ' example 1500.5 is shown as "1500.5" on an invariant or English culture.
        CType(TTNNoOfUnits, TextBox).Text = CType(FnChkDBNull(rowcntrol("NoOfUnits"), "Double"), String) 'TTMNumber.TT_ID
        CType(TTNFaceValue, TextBox).Text = CType(FnChkDBNull(rowcntrol("FaceValue"), "Double"), String) 'TTMNumber.TT_ID
        CType(TTNPrice, TextBox).Text = CType(FnChkDBNull(rowcntrol("Price"), "Double"), String) 'TTMNumber.TT_ID
        CType(TTNAmtOfInvestment, TextBox).Text = CType(FnChkDBNull(rowcntrol("AmtOfInvestment"), "Double"), String) 'TTMNumber.TT_ID
        TTDTxnDate.Text = CType(FnChkDBNull(rowcntrol("TxnDate"), "String"), String) 'TTMDate.TT_ID
        HDNintparameters.Value = CType(FnChkDBNull(rowcntrol("intparameters"), "String"), String) 'TTMHidden.TT_ID
        CType(TTNROI, TextBox).Text = CType(FnChkDBNull(rowcntrol("ROI"), "Double"), String) 'TTMNumber.TT_ID
        TTDDateOfMaturity.Text = CType(FnChkDBNull(rowcntrol("DateOfMaturity"), "String"), String) 'TTMDate.TT_ID


            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                rowcntrolDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(rowcntrolDef)
            End If
            rowcntrolDef = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ' Restores the hidden page state, so values posted on one round trip survive into the
            ' next.
            HDN_HDU_PK_ID.Value = CType(FnChkDBNull(rowcntrolDef("HDU_PK_ID"), "String"), String)
            HDN_URL.Value = CType(FnChkDBNull(rowcntrolDef("URL"), "String"), String)
            HdnDynTlBrChange.Value = CType(FnChkDBNull(rowcntrolDef("DynTlBrChange"), "String"), String)
            HDNDisableAll.Value = CType(FnChkDBNull(rowcntrolDef("DisableAll"), "String"), String)


            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                rowomTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(rowomTask)
            End If
            ' Applies the control settings returned in TBLOMTASK to the page, after all the
            ' control values above have been set.
            FnGetOMTaskGroup(dsFlds)

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Code for clearing fields on the form"

    ''' <summary>
    ''' Empty hook that FnShowNonKeyFlds' sibling calls on parent-frame controls; it currently does
    ''' nothing but rethrow.
    ''' </summary>
    Function FnClearParentFrmCtls()
        ''START WRITING YOUR CODINGS HERE
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks every non-key control and the hidden page state; TXTAcctID and HDNOprBrID are not
    ''' touched, so the current account key stays on screen.
    ''' </summary>
    Function FnClearCtls()
        Try

        CType(TXTNameOfSecurity, TextBox).Text = "" 'TTMTextBox.TT_ID
        CType(TXTNameOftheInstitution, TextBox).Text = "" 'TTMTextBox.TT_ID
        TTDDateOfIssue.Text = "" 'TTMDate.TT_ID
        HDNHdnAddress.Value = "" 'TTMHidden.TT_ID
        ' HDNHdnAddressRead is cleared with the address, although no table column stores it.
        HDNHdnAddressRead.Value = "" 'TTMHidden.TT_ID
        TTDDateOfPurchase.Text = "" 'TTMDate.TT_ID
        CType(TXTPeriodInDays, TextBox).Text = "" 'TTMTextBox.TT_ID
        CType(TXTPeriodInMonths, TextBox).Text = "" 'TTMTextBox.TT_ID
        CType(TXTPeriodInYears, TextBox).Text = "" 'TTMTextBox.TT_ID
        CType(TTNNoOfUnits, TextBox).Text = "" 'TTMNumber.TT_ID
        CType(TTNFaceValue, TextBox).Text = "" 'TTMNumber.TT_ID
        CType(TTNPrice, TextBox).Text = "" 'TTMNumber.TT_ID
        CType(TTNAmtOfInvestment, TextBox).Text = "" 'TTMNumber.TT_ID
        TTDTxnDate.Text = "" 'TTMDate.TT_ID
        HDNintparameters.Value = "" 'TTMHidden.TT_ID
        CType(TTNROI, TextBox).Text = "" 'TTMNumber.TT_ID
        TTDDateOfMaturity.Text = "" 'TTMDate.TT_ID

            ' Clearing these resets the hidden state that FnAssignToDataset would otherwise send
            ' back in TBLCONTROLDEF.
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""

            '-------- User Defined Block Begin AV_PR_TW_Temp_ID = 2 Clear Method  ------
        
            '-------- User Defined Block End AV_PR_TW_Temp_ID = 2 Clear Method  ------

        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnClearParentFrmKeyCtls()

        ''START WRITING YOUR CODINGS HERE
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Clears only the key text box, so a full reset needs both this and FnClearCtls.
    ''' </summary>
    Function FnClearKeyCtls()
        Try

            CType(TXTAcctID, TextBox).Text = "" 'TTMTextBox.TT_ID
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Focus moves to TXTNameOfSecurity only when that control is enabled; if it is disabled, focus
    ''' is left unchanged.
    ''' </summary>
    Function FnFocusToFirstCtl()
        ''PUTS FOCUS ON THE FIRST NON ACCESSKEY CONTROL IN THE HEADER OR MAY BE USED IN THE DETAIL
        Try
            If Me.IsChildPage = True Then
                If CType(TXTNameOfSecurity, WebControl).Enabled = True Then
                    SetFocus("TXTNameOfSecurity")
                End If
            Else
                If CType(TXTNameOfSecurity, WebControl).Enabled = True Then
                    SetFocus("TXTNameOfSecurity")
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Code for enabling/disabling fields on the form"

    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        ''START WRITING YOUR CODINGS HERE
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Turns the entry controls on or off together; FnShowNonKeyFlds passes the opposite flag to
    ''' FnEnableKeyCtls, so the key and non-key fields are never editable at the same time.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try

            CType(TXTNameOfSecurity, WebControl).Enabled = Enabled 'TTMTextBox.TT_ID
            CType(TXTNameOftheInstitution, WebControl).Enabled = Enabled 'TTMTextBox.TT_ID
            ' HTML input controls have Disabled rather than Enabled, so the flag is inverted:
            ' Enabled=True gives Disabled=False.
            CType(ADDAddress, HtmlInputControl).Disabled = Not (Enabled)
            TTDDateOfIssue.Enabled = Enabled 'TTMDate.TT_ID
            TTDDateOfPurchase.Enabled = Enabled 'TTMDate.TT_ID
            CType(TXTPeriodInDays, WebControl).Enabled = Enabled 'TTMTextBox.TT_ID
            CType(TXTPeriodInMonths, WebControl).Enabled = Enabled 'TTMTextBox.TT_ID
            CType(TXTPeriodInYears, WebControl).Enabled = Enabled 'TTMTextBox.TT_ID
            CType(TTNNoOfUnits, WebControl).Enabled = Enabled 'TTMNumber.TT_ID
            CType(TTNFaceValue, WebControl).Enabled = Enabled 'TTMNumber.TT_ID
            CType(TTNPrice, WebControl).Enabled = Enabled 'TTMNumber.TT_ID
            CType(TTNAmtOfInvestment, WebControl).Enabled = Enabled 'TTMNumber.TT_ID
            TTDTxnDate.Enabled = Enabled 'TTMDate.TT_ID
            CType(TTNROI, WebControl).Enabled = Enabled 'TTMNumber.TT_ID
            CType(BTNInterestParameters, HtmlInputControl).Disabled = Not (Enabled) 'TTMButton.TT_ID
            TTDDateOfMaturity.Enabled = Enabled 'TTMDate.TT_ID
        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        ''START WRITING YOUR CODINGS HERE
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Toggles only the two HTML buttons, which FnEnableCtls also toggles, for callers that need
    ''' the buttons without the fields.
    ''' </summary>
    Function FnEnableBtnCtls(ByVal Enabled As Boolean)

        Try
            ''***TT_ID-> BUTTON OR ICONS 
            CType(ADDAddress, HtmlInputControl).Disabled = Not (Enabled)
            CType(BTNInterestParameters, HtmlInputControl).Disabled = Not (Enabled)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' TXTAcctID is the single key control here.
    ''' </summary>
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try

            CType(TXTAcctID, WebControl).Enabled = Enabled 'TTMTextBox.TT_ID
        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
    Try

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Enables or disables the key find button and swaps its CSS class so its look follows its
    ''' state.
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try

            ''**FIND->FINDBUTTON CHANGE THE REF AND INSERT ON TO THE FUNCTION ACC TO THE 2ND LEVEL KEY NAME****************
            CType(TTFTXTAcctID, HtmlInputButton).Disabled = Not (Enabled)
            ' The class is removed before it is added, so the attribute ends up with exactly one
            ' of "find" or "finddisabled" instead of keeping an old value.
            CType(TTFTXTAcctID, HtmlInputButton).Attributes.Remove("Class")

            If (Enabled = True) Then
                CType(TTFTXTAcctID, HtmlInputButton).Attributes.Add("Class", "find")
            Else
                CType(TTFTXTAcctID, HtmlInputButton).Attributes.Add("Class", "finddisabled")
            End If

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

    ''' <summary>
    ''' Same pattern as FnEnableSubKeyCtls, applied to the security-name find button, which
    ''' FnShowNonKeyFlds toggles with the non-key fields.
    ''' </summary>
    Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try

            ''**FIND->FINDBUTTON CHANGE THE REF AND INSERT ON TO THE FUNCTION ACC TO THE 2ND LEVEL KEY NAME****************
            CType(TTFTXTNameOfSecurity, HtmlInputButton).Disabled = Not (Enabled)
            CType(TTFTXTNameOfSecurity, HtmlInputButton).Attributes.Remove("Class")

            If (Enabled = True) Then
                CType(TTFTXTNameOfSecurity, HtmlInputButton).Attributes.Add("Class", "find")

            Else
                CType(TTFTXTNameOfSecurity, HtmlInputButton).Attributes.Add("Class", "finddisabled")
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Get or set value of an additional detail"
    ''' <summary>
    ''' When SetXml is True, copies cell CtlName of row 0 of TableName into Hdnxml; when it is
    ''' False, nothing happens. The table must have a row and the cell must convert to String.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String,
                              ByVal SetXml As Boolean)

        Try
            If SetXml = True Then
                Hdnxml.Value = CType(dsFlds.Tables(TableName).Rows(0).Item(CtlName), String)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Code to Clear DataSet"

    ''' <summary>
    ''' Resets row 0 of each table to blank values in place without rebuilding the tables, so the
    ''' schema from FnInitDataset is kept.
    ''' </summary>
    Function FnClearDataset() 
        Try

            Dim rowcntrol As DataRow
            Dim rowcntrolDef As DataRow
            Dim rowomTask As DataRow
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                rowcntrol = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(rowcntrol)
            End If
            rowcntrol = dsFlds.Tables("TBLCONTROL").Rows(0)
			
         rowcntrol("AcctID") = "" 'TTMTextBox.TT_ID
        rowcntrol("OprBrID") = "" 'TTMTextBox.TT_ID
        rowcntrol("NameOfSecurity") = "" 'TTMTextBox.TT_ID
        rowcntrol("NameOftheInstitution") = "" 'TTMTextBox.TT_ID
        rowcntrol("Address") = "" 'TTMHidden.TT_ID
        rowcntrol("DateOfIssue") = "" 'TTMDate.TT_ID
        rowcntrol("DateOfPurchase") = "" 'TTMDate.TT_ID
        rowcntrol("PeriodInDays") = "" 'TTMTextBox.TT_ID
        rowcntrol("PeriodInMonths") = "" 'TTMTextBox.TT_ID
        rowcntrol("PeriodInYears") = "" 'TTMTextBox.TT_ID
        ' Double columns get 0 because assigning "" to a Double column fails conversion; for
        ' example, a cleared NoOfUnits is stored as 0, not as blank.
        rowcntrol("NoOfUnits") = 0 'TTMNumber.TT_ID
        rowcntrol("FaceValue") = 0 'TTMNumber.TT_ID
        rowcntrol("Price") = 0 'TTMNumber.TT_ID
        rowcntrol("AmtOfInvestment") = 0 'TTMNumber.TT_ID
        rowcntrol("TxnDate") = "" 'TTMDate.TT_ID
        rowcntrol("intparameters") = "" 'TTMHidden.TT_ID
        rowcntrol("ROI") = 0 'TTMNumber.TT_ID
        rowcntrol("InterestParameters") = "" 'TTMTextBox.TT_ID
        rowcntrol("DateOfMaturity") = "" 'TTMDate.TT_ID


            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                rowcntrolDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(rowcntrolDef)
            End If
            rowcntrolDef = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            rowcntrolDef("HDU_PK_ID") = ""
            rowcntrolDef("URL") = ""
            rowcntrolDef("DynTlBrChange") = ""
            rowcntrolDef("DisableAll") = ""


            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                rowomTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(rowomTask)
            End If

            ' Resets the control settings the same way FnAssignToDataset does, so a cleared
            ' dataset sends no leftover settings.
            ProcClearOMTaskDS(dsFlds)

        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

#Region "Code for NonKey fields on the form"
    ''' <summary>
    ''' Switches the form between key-entry mode and detail mode. For example, ShwNonKeyflds=True
    ''' enables the detail fields and TTFTXTNameOfSecurity, disables TXTAcctID and TTFTXTAcctID, and
    ''' focuses TXTNameOfSecurity.
    ''' </summary>
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            'Parent form code --this can be used in sltd
            If Me.IsChildPage = True Then
                Call FnEnableParentFrmCtls(False)
                Call FnEnableParentFrmSubCtls(False)
                Call FnEnableParentFrmKeyCtls(False)
                Call FnEnableParentFrmSubKeyCtls(False)
            Else
                Call FnEnableParentFrmCtls(ShwNonKeyflds)
                Call FnEnableParentFrmSubCtls(ShwNonKeyflds)
                Call FnEnableParentFrmKeyCtls(Not (ShwNonKeyflds))
                Call FnEnableParentFrmSubKeyCtls(Not (ShwNonKeyflds))
            End If
            ' The key group always gets the opposite flag from the non-key group, so exactly one
            ' group is editable.
            Call FnEnableCtls(ShwNonKeyflds)
            Call FnEnableSubCtls(ShwNonKeyflds)
            Call FnEnableKeyCtls(Not (ShwNonKeyflds))
            Call FnEnableSubKeyCtls(Not (ShwNonKeyflds))

            ' IsSetFocus=False lets a caller change modes without moving the cursor.
            If IsSetFocus Then
                If ShwNonKeyflds = True Then
                    Call FnFocusToFirstCtl()
                Else
                    Call FnFocusToFirstKCtl()
                End If
            End If
           
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Key-mode counterpart of FnFocusToFirstCtl; it focuses TXTAcctID only when that control is
    ''' enabled.
    ''' </summary>
    Function FnFocusToFirstKCtl()
        ''PUTS FOCUS ON THE FIRST  ACCESSKEY CONTROL IN THE HEADER OR MAY BE USED IN 
        Try
            If Me.IsChildPage = True Then
                If CType(TXTAcctID, WebControl).Enabled = True Then
                    SetFocus("TXTAcctID")
                End If
            Else
                If CType(TXTAcctID, WebControl).Enabled = True Then
                    SetFocus("TXTAcctID")
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Code for assigning values of page to dataset and transfer to business layer"
    ''' <summary>
    ''' Saves the entry: the controls are written into dsFlds and stamped, objOMan.FnSetToDB
    ''' receives the serialized XML, and dsFlds is reloaded from the reply. The method returns
    ''' arrList(0).
    ''' </summary>
    Function FnExecuteValues()
        Dim arrList() As String
        Try


            ' Must come before serialization, or the XML would carry the previous values instead
            ' of the current screen.
            Call FnAssignToDataset()
            ' The timestamp is written after the controls are copied, so every call sends the
            ' current time in the format set by Global_asax.DateFormat.
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            'DateFormat is set on global.asax

            arrList = CType(objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CStr(blnAllowOverride)), String())
            ' Element 1 of the reply is XML that overwrites dsFlds, so values set by the server
            ' replace what the user entered.
            objXmlMsg.FuncGetXMLString(arrList(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            ' Element 0 is passed to the caller unchanged.
            FnExecuteValues = arrList(0)

            'MUST BE CALLED AFTER SETTODB AND REFRESH THE DATASETS TO GET THE DEFAULT VALUES...
            Call FnExecuteTask(False)

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Code for Print Function"
    ''' <summary>
    ''' Goes through the same save path as FnExecuteValues, FnSetToDB included, so printing also
    ''' sends the current screen values to objOMan.
    ''' </summary>
    Function FnPrintValues()
        Dim arrList() As String
        Try


            Call FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            'DateFormat is set on global.asax

            arrList = CType(objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CStr(blnAllowOverride)), String())
            objXmlMsg.FuncGetXMLString(arrList(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnPrintValues = arrList(0)

            'MUST BE CALLED AFTER SETTODB AND REFRESH THE DATASETS TO GET THE DEFAULT VALUES...
            Call FnExecuteTask(False)

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Code for UiEvent Function"
    ''' <summary>
    ''' Sends the current screen with the name of the control and the event that fired to
    ''' FnCallFrmUIEvent, reloads dsFlds from the reply and returns arrList(0). Here
    ''' blnAllowOverride is passed as a Boolean, not converted with CStr.
    ''' </summary>
    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Dim arrList() As String
        Try
            Call FnAssignToDataset()

            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            'DateFormat is set on global.asax

            arrList = CType(objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride), String())
            objXmlMsg.FuncGetXMLString(arrList(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnUIEventRtnFuncs = arrList(0)

            'If you donot call this function the same values get repeated when the method 
            'SetToDB is executed but in the Event mode the record is actually written only when the
            'above is called and the values get refreshed with DB values 
            Call FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Code for Page Init"
    ''' <summary>
    ''' Unlike the other round trips, it does not call FnAssignToDataset first: dsFlds is sent as it
    ''' stands, only stamped with evDateTime, and reloaded from FnInitPage's reply.
    ''' </summary>
    Function FnPageInitFuncs() As String
        Dim arrList() As String
        Try

            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            'DateFormat is set on global.asax
            'calls to the normal page initialisation
            arrList = CType(objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride), String())
            ' After this reload, FnExecuteTask(False) works on the values the server returned for
            ' initialisation.
            objXmlMsg.FuncGetXMLString(arrList(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnPageInitFuncs = arrList(0)
            'If you donot call this function the same values get repeated when the method 
            'SetToDB is executed but in the Event mode the record is actually written only when the
            'above is called and the values get refreshed with DB values 
            Call FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

End Class
