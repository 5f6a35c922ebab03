' Moves values between this page's controls and the shared DataSet dsFlds, in which every table is
' used as a single record in row 0, and sends that DataSet to objOMan for saving, UI events and
' page start-up. FnAssignToDataset copies controls into the tables and FnRetriveFromDs copies them
' back, with the same column names on both sides. FnExecuteValues, FnUIEventRtnFuncs and
' FnPageInitFuncs each stamp evDateTime, serialise dsFlds through objXmlMsg, call objOMan, load
' the returned XML back into dsFlds and then call FnExecuteTask. FnShowNonKeyFlds coordinates the
' enable helpers, so that key fields and non-key fields are never editable together. The field
' dsRow is reused as scratch space whenever a table needs a blank row.
#Region "Imports..."
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.VisualBasic
Imports TTUIPkg.Web
Imports System.Web.UI.HtmlControls
Imports TTExecptnPkg
Imports OMInterface
Imports OMinterfaceAS
Imports TTUtils
Imports TTConst
Imports System.Configuration
Imports CustInfoDAL
Imports CustInfoOM
Imports CustInfoCO
Imports CustInfoIO
Imports AgreementCO
Imports AgreementIO
Imports AgreementOM
Imports AgreementDAL
Imports ScreenIOLinkage
Imports ScreenOMLinkage
#End Region


Partial Public Class UL_DirectorDetail_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Writes each control's current value into row 0 of its table, adding a blank row first if the
    ''' table is empty. Every call to objOMan in this class runs this first or sends dsFlds as it
    ''' stands, so a control missing here never reaches the server.
    ''' </summary>
    Public Function FnAssignToDataset()
#Region "Procedure Division..."
        ' The Catch blocks throughout this class only rethrow. A bare Throw keeps the original
        ' stack trace and leaves all handling to the caller.
        Try


#Region "Variable Declarations..."


#End Region

#Region "Assigning Values..."

            ' Rows(0) throws on an empty table, so a blank row is added first. The same guard
            ' appears before every table in this class.
            If dsFlds.Tables("SAM_tCustDirectorAcctLink").Rows.Count <= 0 Then
                dsRow = dsFlds.Tables("SAM_tCustDirectorAcctLink").NewRow()
                dsFlds.Tables("SAM_tCustDirectorAcctLink").Rows.Add(dsRow)
            End If
            ' Only the first row is ever written; any other rows in the table are left as they
            ' are.
            With dsFlds.Tables("SAM_tCustDirectorAcctLink").Rows(0)
                .Item("DBrID") = DTXTBrID.Text.ToString()
                .Item("BrID") = CType(TXTBrID, TextBox).Text.ToString()
                .Item("DCusID") = DTXTCusID.Text.ToString()
                .Item("CusID") = CType(TXTCusID, TextBox).Text.ToString()
                .Item("DDirReln") = DTXTDirReln.Text.ToString()

                .Item("DirReln") = CType(TXTDirReln, TextBox).Text.ToString()

            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dsRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(dsRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' The grid's state is stored as four separate values: grid XML, totals XML,
                ' deleted rows and record count. FnRetriveFromDs reads these same columns back, so
                ' a renamed column has to change in both methods.
                .Item("GrdDirDetl_GrdXml") = GRDGrdDirDetl.GetGridXml
                .Item("GrdDirDetl_TotXml") = GRDGrdDirDetl.GetTotXml
                .Item("GrdDirDetl_DelRows") = GRDGrdDirDetl.GetDelRows
                .Item("GrdDirDetl_GridRecCnt") = GRDGrdDirDetl.GetRecCnt
                ' The checkbox is stored through FnRtnBlnValue and restored through FnSetBlnValue,
                ' which is read as a String.
                .Item("Exist") = FnRtnBlnValue(CHKExist)
                .Item("HdnAddr") = HDNHdnAddr.Value.ToString()
                .Item("BusnsDt") = HDNBusnsDt.Value.ToString()
                .Item("HdnOprBrid") = HDNHdnOprBrid.Value.ToString()
                .Item("HdnAddrRd") = HDNHdnAddrRd.Value.ToString()
            End With

            If dsFlds.Tables("SAM_tDirectorDetl").Rows.Count <= 0 Then
                dsRow = dsFlds.Tables("SAM_tDirectorDetl").NewRow()
                dsFlds.Tables("SAM_tDirectorDetl").Rows.Add(dsRow)
            End If
            With dsFlds.Tables("SAM_tDirectorDetl").Rows(0)
                .Item("DDirectorID") = DTXTDirectorID.Text.ToString()
                .Item("DirectorID") = CType(TXTDirectorID, TextBox).Text.ToString()
                .Item("DDirCustID") = DTXTDirCustID.Text.ToString()
                .Item("DirCustID") = CType(TXTDirCustID, TextBox).Text.ToString()
                .Item("DirLName") = CType(TXTDirLName, TextBox).Text.ToString()
                ' CurrentWorth is taken from NumericValue rather than Text. On the way back it is
                ' read as "Double", and FnClearDataset resets it to 0 instead of "".
                .Item("CurrentWorth") = TTNCurrentWorth.NumericValue
                .Item("Dateofvalue") = TTDDateofvalue.Text.ToString()
            End With

            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                dsRow = dsFlds.Tables("SAM_tAddDetl").NewRow()
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(dsRow)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                ' ADDRESS receives the same hidden value as the HdnAddr column above, so after
                ' this call both columns hold the same address string.
                .Item("ADDRESS") = HDNHdnAddr.Value.ToString()
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dsRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString()
            End With
            ' TBLOMTASK only needs a row to exist here; ProcClearOMTaskDS then operates on the
            ' whole dataset.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dsRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(dsRow)
            End If
            ProcClearOMTaskDS(dsFlds)

#End Region
        Catch
            Throw
        End Try
#End Region
    End Function

    ''' <summary>
    ''' Fills the status labels and the controls from row 0 of each table. Each value passes through
    ''' FnChkDBNull with the expected type name, so a blank row added here still gives the controls
    ''' a value.
    ''' </summary>
    Public Function FnRetriveFromDs()
#Region "Procedure Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Retrieving Values..."
            ' These four status labels come from FnRtnColValue rather than from a table row.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            ' A missing row is created before it is read. An empty dataset therefore fills the
            ' controls from a new row's default column values.
            If dsFlds.Tables("SAM_tCustDirectorAcctLink").Rows.Count <= 0 Then
                dsRow = dsFlds.Tables("SAM_tCustDirectorAcctLink").NewRow()
                dsFlds.Tables("SAM_tCustDirectorAcctLink").Rows.Add(dsRow)
            End If
            With dsFlds.Tables("SAM_tCustDirectorAcctLink").Rows(0)
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                CType(TXTBrID, TextBox).Text = FnChkDBNull(.Item("BrID"), "String")
                DTXTCusID.Text = FnChkDBNull(.Item("DCusID"), "String")
                CType(TXTCusID, TextBox).Text = FnChkDBNull(.Item("CusID"), "String")
                DTXTDirReln.Text = FnChkDBNull(.Item("DDirReln"), "String")
                CType(TXTDirReln, TextBox).Text = FnChkDBNull(.Item("DirReln"), "String")
            End With


            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dsRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(dsRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' The grid is restored by assigning the same four properties that
                ' FnAssignToDataset read from it; the record count is read as Int32.
                GRDGrdDirDetl.GetGridXml = FnChkDBNull(.Item("GrdDirDetl_GrdXml"), "String")
                GRDGrdDirDetl.GetTotXml = FnChkDBNull(.Item("GrdDirDetl_TotXml"), "String")
                GRDGrdDirDetl.GetDelRows = FnChkDBNull(.Item("GrdDirDetl_DelRows"), "String")
                GRDGrdDirDetl.GetRecCnt = FnChkDBNull(.Item("GrdDirDetl_GridRecCnt"), "Int32")
                FnSetBlnValue(CHKExist, FnChkDBNull(.Item("Exist"), "String"))
                HDNHdnAddr.Value = FnChkDBNull(.Item("HdnAddr"), "String")
                HDNBusnsDt.Value = FnChkDBNull(.Item("BusnsDt"), "String")
                HDNHdnOprBrid.Value = FnChkDBNull(.Item("HdnOprBrid"), "String")
                HDNHdnAddrRd.Value = FnChkDBNull(.Item("HdnAddrRd"), "String")
            End With


            If dsFlds.Tables("SAM_tDirectorDetl").Rows.Count <= 0 Then
                dsRow = dsFlds.Tables("SAM_tDirectorDetl").NewRow()
                dsFlds.Tables("SAM_tDirectorDetl").Rows.Add(dsRow)
            End If
            With dsFlds.Tables("SAM_tDirectorDetl").Rows(0)
                DTXTDirectorID.Text = FnChkDBNull(.Item("DDirectorID"), "String")
                CType(TXTDirectorID, TextBox).Text = FnChkDBNull(.Item("DirectorID"), "String")
                DTXTDirCustID.Text = FnChkDBNull(.Item("DDirCustID"), "String")
                CType(TXTDirCustID, TextBox).Text = FnChkDBNull(.Item("DirCustID"), "String")
                CType(TXTDirLName, TextBox).Text = FnChkDBNull(.Item("DirLName"), "String")
                ' TTNCurrentWorth is restored through the Text of a TextBox cast, although
                ' FnAssignToDataset reads it through NumericValue.
                CType(TTNCurrentWorth, TextBox).Text = FnChkDBNull(.Item("CurrentWorth"), "Double")
                TTDDateofvalue.Text = FnChkDBNull(.Item("Dateofvalue"), "String")
            End With


            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                dsRow = dsFlds.Tables("SAM_tAddDetl").NewRow()
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(dsRow)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                ' This runs after HdnAddr was loaded from TBLCONTROL, so when the two columns
                ' differ, the ADDRESS value in SAM_tAddDetl is the one left in HDNHdnAddr.
                HDNHdnAddr.Value = FnChkDBNull(.Item("ADDRESS"), "String")
            End With


            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dsRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
            End With


            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dsRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(dsRow)
            End If
            ' FnGetOMTaskGroup runs only after every control has been loaded and TBLOMTASK has a
            ' row.
            FnGetOMTaskGroup(dsFlds)


#End Region
        Catch
            Throw
        End Try
#End Region
    End Function

    Public Function FnClearParentFrmCtls()
#Region "Procedure Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Clearing Values..."

#End Region
        Catch
            Throw
        End Try
#End Region
    End Function

    ''' <summary>
    ''' Resets the non-key controls of this page to empty and empties the grid. The branch and
    ''' customer key boxes are cleared separately by FnClearParentFrmKeyCtls.
    ''' </summary>
    Public Function FnClearCtls()
#Region "Procedure Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Clearing Values..."
            GRDGrdDirDetl.ClearGrid()
            ' The checkbox is reset through FnSetBlnValue with False rather than by setting
            ' Checked directly.
            FnSetBlnValue(CHKExist, False)
            DTXTDirectorID.Text = ""
            CType(TXTDirectorID, TextBox).Text = ""
            DTXTDirCustID.Text = ""
            CType(TXTDirCustID, TextBox).Text = ""
            CType(TXTDirLName, TextBox).Text = ""
            DTXTDirReln.Text = ""
            CType(TXTDirReln, TextBox).Text = ""
            HDNHdnAddr.Value = ""
            CType(TTNCurrentWorth, TextBox).Text = ""
            TTDDateofvalue.Text = ""
            HDNBusnsDt.Value = ""
            HDNHdnAddrRd.Value = ""
            HDN_HDU_PK_ID.Value = ""

#End Region
        Catch
            Throw
        End Try
#End Region
    End Function

    ''' <summary>
    ''' Clears both the branch and customer key boxes and their D-prefixed companion boxes, which
    ''' are always set in pairs.
    ''' </summary>
    Public Function FnClearParentFrmKeyCtls()
#Region "Procedure Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Clearing Values..."
            DTXTBrID.Text = ""
            CType(TXTBrID, TextBox).Text = ""
            DTXTCusID.Text = ""
            CType(TXTCusID, TextBox).Text = ""

#End Region
        Catch
            Throw
        End Try
#End Region
    End Function

    Public Function FnClearKeyCtls()
#Region "Procedure Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Clearing Values..."

#End Region
        Catch
            Throw
        End Try
#End Region
    End Function

    ''' <summary>
    ''' Moves focus to TXTDirectorID only when it is enabled. A child page and a standalone page
    ''' choose the same control.
    ''' </summary>
    Public Function FnFocusToFirstCtl()
#Region "Procedure Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Setting Focus to First Control..."

            If IsChildPage Then

                If CType(TXTDirectorID, TextBox).Enabled = True Then SetFocus("TXTDirectorID")

            Else

                If CType(TXTDirectorID, TextBox).Enabled = True Then SetFocus("TXTDirectorID")

            End If


#End Region
        Catch
            Throw
        End Try
#End Region
    End Function

    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
#Region "Procedure Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Enabling and Disabling Controls..."

#End Region
        Catch
            Throw
        End Try
#End Region
    End Function

    ''' <summary>
    ''' Turns this page's non-key inputs on or off together. ADDADDRESS is an HTML control, so it
    ''' takes the inverted Disabled flag instead of Enabled.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
#Region "Procedure Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Enabling and Disabling Controls..."
            GRDGrdDirDetl.Enabled = Enabled
            CHKExist.Enabled = Enabled
            CType(TXTDirectorID, TextBox).Enabled = Enabled
            CType(TXTDirCustID, TextBox).Enabled = Enabled
            CType(TXTDirLName, TextBox).Enabled = Enabled
            ADDADDRESS.Disabled = Not Enabled
            CType(TXTDirReln, TextBox).Enabled = Enabled
            CType(TTNCurrentWorth, TextBox).Enabled = Enabled
            TTDDateofvalue.Enabled = Enabled

#End Region
        Catch
            Throw
        End Try
#End Region
    End Function

    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
#Region "Procedure Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Enabling and Disabling Command Buttons..."

#End Region
        Catch
            Throw
        End Try
#End Region
    End Function

    ''' <summary>
    ''' ADDADDRESS is also set by FnEnableCtls, so when both are called, the later call decides its
    ''' state.
    ''' </summary>
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
#Region "Procedure Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Enabling and Disabling Command Buttons..."
            ADDADDRESS.Disabled = Not Enabled
#End Region
        Catch
            Throw
        End Try
#End Region
    End Function

    ''' <summary>
    ''' The branch and customer boxes are the key fields; FnShowNonKeyFlds passes the opposite of
    ''' its non-key flag here.
    ''' </summary>
    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
#Region "Procedure Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Enabling and Disabling Key Fields..."
            CType(TXTBrID, TextBox).Enabled = Enabled
            CType(TXTCusID, TextBox).Enabled = Enabled

#End Region
        Catch
            Throw
        End Try
#End Region
    End Function

    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
#Region "Procedure Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Enabling and Disabling Key Fields..."
#End Region
        Catch
            Throw
        End Try
#End Region
    End Function

    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
#Region "Procedure Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Enabling and Disabling Sub Key Fields..."


            ' The find triggers are HTML controls: Disabled blocks them, and the Class attribute
            ' is removed and re-added as "find" or "finddisabled" so that their look matches their
            ' state.
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTCusID.Disabled = Not Enabled
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTCusID.Attributes.Remove("Class")
            If Enabled Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTCusID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTCusID.Attributes.Add("Class", "finddisabled")
            End If
#End Region
        Catch
            Throw
        End Try
#End Region
    End Function

    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
#Region "Procedure Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Enabling and Disabling Sub Key Fields..."


#End Region
        Catch
            Throw
        End Try
#End Region
    End Function

    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
#Region "Procedure Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Enabling and Disabling Parent Form Sub Controls..."

#End Region
        Catch
            Throw
        End Try
#End Region
    End Function

    ''' <summary>
    ''' Same pattern as FnEnableParentFrmSubKeyCtls, applied to the find triggers for relation,
    ''' director ID and director customer ID.
    ''' </summary>
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
#Region "Procedure Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Enabling and Disabling Sub Controls..."

            TTFTXTDirReln.Disabled = Not Enabled
            TTFTXTDirectorID.Disabled = Not Enabled
            TTFTXTDirCustID.Disabled = Not Enabled
            TTFTXTDirReln.Attributes.Remove("Class")
            TTFTXTDirectorID.Attributes.Remove("Class")
            TTFTXTDirCustID.Attributes.Remove("Class")
            If Enabled Then
                TTFTXTDirReln.Attributes.Add("Class", "find")
                TTFTXTDirectorID.Attributes.Add("Class", "find")
                TTFTXTDirCustID.Attributes.Add("Class", "find")
            Else
                TTFTXTDirReln.Attributes.Add("Class", "finddisabled")
                TTFTXTDirectorID.Attributes.Add("Class", "finddisabled")
                TTFTXTDirCustID.Attributes.Add("Class", "finddisabled")
            End If

#End Region
        Catch
            Throw
        End Try
#End Region
    End Function

    ''' <summary>
    ''' When SetXml is True, copies column CtlName of row 0 of TableName into Hdnxml; when False, it
    ''' does nothing. The table must already have a row, or the Rows(0) access throws and the Catch
    ''' rethrows it.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)

        Try
            If SetXml Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch

            Throw

        End Try
    End Function

    ''' <summary>
    ''' Blanks every stored value in row 0 of each table, adding rows where needed, without touching
    ''' the controls. String columns become "", and the numeric columns become 0 because
    ''' FnRetriveFromDs reads them back as Int32 and Double.
    ''' </summary>
    Public Function FnClearDataset()
#Region "Procedure Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Assigning Values..."

            If dsFlds.Tables("SAM_tCustDirectorAcctLink").Rows.Count <= 0 Then
                dsRow = dsFlds.Tables("SAM_tCustDirectorAcctLink").NewRow()
                dsFlds.Tables("SAM_tCustDirectorAcctLink").Rows.Add(dsRow)
            End If
            With dsFlds.Tables("SAM_tCustDirectorAcctLink").Rows(0)
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DCusID") = ""
                .Item("CusID") = ""
                .Item("DDirReln") = ""
                .Item("DirReln") = ""
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dsRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(dsRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("GrdDirDetl_GrdXml") = ""
                .Item("GrdDirDetl_TotXml") = ""
                .Item("GrdDirDetl_DelRows") = ""
                ' The record count is set to 0 rather than "" because it is read back as "Int32".
                .Item("GrdDirDetl_GridRecCnt") = 0
                .Item("Exist") = ""
                .Item("HdnAddr") = ""
                .Item("BusnsDt") = ""
                .Item("HdnOprBrid") = ""
                .Item("HdnAddrRd") = ""
            End With

            If dsFlds.Tables("SAM_tDirectorDetl").Rows.Count <= 0 Then
                dsRow = dsFlds.Tables("SAM_tDirectorDetl").NewRow()
                dsFlds.Tables("SAM_tDirectorDetl").Rows.Add(dsRow)
            End If
            With dsFlds.Tables("SAM_tDirectorDetl").Rows(0)
                .Item("DDirectorID") = ""
                .Item("DirectorID") = ""
                .Item("DDirCustID") = ""
                .Item("DirCustID") = ""
                .Item("DirLName") = ""
                .Item("CurrentWorth") = 0
                .Item("Dateofvalue") = ""
            End With

            If dsFlds.Tables("SAM_tAddDetl").Rows.Count <= 0 Then
                dsRow = dsFlds.Tables("SAM_tAddDetl").NewRow()
                dsFlds.Tables("SAM_tAddDetl").Rows.Add(dsRow)
            End If
            With dsFlds.Tables("SAM_tAddDetl").Rows(0)
                .Item("ADDRESS") = ""
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dsRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dsRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(dsRow)
            End If
            ' The task dataset is cleared last, in the same way as at the end of
            ' FnAssignToDataset.
            ProcClearOMTaskDS(dsFlds)

#End Region
        Catch
            Throw
        End Try
#End Region
    End Function

    ''' <summary>
    ''' Switches the page between key entry and detail entry. For example, with ShwNonKeyflds True
    ''' on a standalone page, the parent non-key controls and this page's controls turn on, the
    ''' branch and customer keys and their find triggers turn off, and focus goes to TXTDirectorID.
    ''' With False the states reverse and focus goes to TXTBrID. On a child page, every parent-form
    ''' control is disabled whatever the flag.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
#Region "Procedure Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Enabling and Disabling Controls..."
            If IsChildPage Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
                FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)
            End If
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)

            ' Passing IsSetFocus as False lets a caller change the enabled state without moving
            ' the cursor.
            If IsSetFocus Then
                If ShwNonKeyflds Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If

#End Region
        Catch
            Throw
        End Try
#End Region
    End Function

    ''' <summary>
    ''' On a child page no focus is set; otherwise focus goes to TXTBrID only if it is enabled.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
#Region "Procedure Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Setting Focus to First Control..."

            If IsChildPage Then
            Else

                If CType(TXTBrID, TextBox).Enabled = True Then SetFocus("TXTBrID")

            End If

#End Region
        Catch
            Throw
        End Try
#End Region
    End Function

    ''' <summary>
    ''' Saves the screen. The order is: copy controls into dsFlds, stamp evDateTime, serialise, send
    ''' through FnSetToDB with blnAllowOverride, and load element 1 of the reply back into dsFlds.
    ''' Element 0 is returned, and FnExecuteTask(False) runs last, on the refreshed dataset.
    ''' </summary>
    Public Function FnExecuteValues()
#Region "Procedure Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Operation Related..."
            ' This must run before serialising, or the server receives the values from the
            ' previous round trip.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim objVar() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            ' The reply XML is parsed into the same dsFlds, so reading the controls afterwards
            ' needs FnRetriveFromDs.
            objXmlMsg.FuncGetXMLString(objVar(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnExecuteValues = objVar(0)
            FnExecuteTask(False)

#End Region

        Catch
            Throw
        End Try
#End Region
    End Function

    ''' <summary>
    ''' Runs the same pipeline as FnExecuteValues, but calls FnCallFrmUIEvent and passes the name of
    ''' the control and the event that fired.
    ''' </summary>
    Public Overloads Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
#Region "Procedure Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Event Related..."
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim objVar() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName)

            objXmlMsg.FuncGetXMLString(objVar(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnUIEventRtnFuncs = objVar(0)
            FnExecuteTask(False)

#End Region
        Catch
            Throw
        End Try
#End Region
    End Function
    ''' <summary>
    ''' Splits Value on "|". When FnName is given, it returns one script call per part: Value "A|B"
    ''' with FnName "Show" gives "Show('A');Show('B');". When FnName is "", each part is passed to
    ''' FnExeCuteServerTasks, and the return value is never assigned.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
#Region "Function Division..."
        Try
            Dim arrstr() As String = Split(Value, "|")
            Dim len As Integer = arrstr.Length - 1
            For i As Integer = 0 To len
                If FnName <> "" Then
                    FnSplitTaskGrp &= FnName & "('" & arrstr(i) & "');"
                Else
                    FnExeCuteServerTasks(arrstr(i))
                End If
            Next
        Catch

            Throw

        End Try
#End Region
    End Function

    ''' <summary>
    ''' Unlike the other two server calls, this does not call FnAssignToDataset first, so dsFlds is
    ''' sent as it stands, with only evDateTime refreshed.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
#Region "Function Division..."
        Try

#Region "Variable Declarations..."

#End Region

#Region "Operation Related..."
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim objVar() As String = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))

            objXmlMsg.FuncGetXMLString(objVar(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnPageInitFuncs = objVar(0)
            ' As in the other server calls, FnExecuteTask(False) runs only after the reply has
            ' been loaded into dsFlds.
            FnExecuteTask(False)

#End Region

        Catch
            Throw
        End Try
#End Region
    End Function

End Class
