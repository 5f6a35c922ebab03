' Moves the page's entry fields between its web controls and the page-level DataSet dsFlds, and
' round-trips that DataSet as XML through objOMan. FnInitDataset builds dsFlds with four
' single-row tables and must run first, because every other method here indexes those tables by
' name. Each request function copies the controls in with FnAssignToDataset, stamps evDateTime,
' serialises ColnEntVar and dsFlds through objXmlMsg, and sends the string to objOMan. It then
' hands the reply back to objXmlMsg with the same shared objects and calls FnExecuteTask(False).
' FnRetriveFromDs copies dsFlds back to the controls, and the clear and enable functions reset or
' lock groups of controls.
#Region "Imports"
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.HttpContext
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Web.Mail
Imports System.Math
Imports System.Array
Imports System.Convert
Imports System.DBNull
Imports System.Double
Imports System.Security.Cryptography
Imports System.Web.Security
Imports TTDataAccess
Imports TTControls
Imports WELNONO.Global_asax
Imports TTBCWebControls.TTBCWebControl
#End Region

Partial Public Class UL_SharePurchase_Add
    Inherits System.Web.UI.Page
#Region "Functions"

    '-------------------------------------------------------------------------------------
    '  Purpose   : Process to return values
    '	Parameters: No Parameters
    '	Return    : String DBProcessing result
    '-------------------------------------------------------------------------------------
    Function FnRetValues() As String
        ' Builds a request from the current control values, sends it as a fetch and returns the
        ' first element of the reply. The second element is passed back to objXmlMsg together with
        ' the same ColnEntVar and dsFlds objects that built the request.
        Try

            'Functionality to assign dataset
            FnAssignToDataset()

            '------------------------------------------------------------------------
            '   Add General Entry & other values into Column Entry Variables.
            '------------------------------------------------------------------------
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)

            ' objOutDs is filled by the data call below, and only elements 0 and 1 are used. The
            ' reply must hold at least two elements, or the indexing throws
            ' IndexOutOfRangeException.
            Dim objXmlStr, objOutDs() As String
            ' The XML is built from both the column entry variables and dsFlds. That is why
            ' FnAssignToDataset and the evDateTime stamp above must run first: without them the
            ' request would carry whatever values those objects held before. StrErrMsg is handed
            ' in alongside them.
            objXmlStr = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            ' blnAllowOverride is passed through unchanged; nothing in this file sets or reads it.
            objOutDs = objOMan.FnFetchFrmDB(objXmlStr, blnAllowOverride)

            ' The reply string goes back to objXmlMsg along with the same ColnEntVar and dsFlds,
            ' plus StrRtnErrMsg and StrDetXmlSchema. Any change to the request objects above
            ' therefore also changes what this call works on.
            objXmlMsg.FuncGetXMLString(objOutDs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            ' The return value is assigned before FnExecuteTask runs. If FnExecuteTask throws, the
            ' exception still propagates and the caller never receives this value.
            FnRetValues = objOutDs(0)

            ' Runs only after the reply has been handed to objXmlMsg. False is the only argument
            ' any function in this file passes to it.
            FnExecuteTask(False)
        Catch
            ' A bare Throw rethrows the original exception with its stack trace intact, so the
            ' Try/Catch adds no handling and every failure reaches the caller. The same pattern
            ' wraps every function in this file.
            Throw
        End Try

    End Function

    '-------------------------------------------------------------------------------------
    '  Purpose   : Process to retrieve values
    '	Parameters: No Parameters
    '	Return    : String DBProcessing result
    '-------------------------------------------------------------------------------------
    Function FnGetUnauthorised() As String
        ' Performs exactly the same steps as FnRetValues, including the objOMan.FnFetchFrmDB call,
        ' so the two differ only in name. A change to the request pipeline has to be repeated in
        ' all five request functions.
        Try

            'Functionality to assign dataset
            FnAssignToDataset()

            '------------------------------------------------------------------------
            '   Add General Entry & other values into Column Entry Variables.
            '------------------------------------------------------------------------
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)

            Dim objXmlStr, objOutDs() As String
            objXmlStr = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            ' The arguments are identical to the other fetch functions. Whatever marks this as a
            ' different request has to come from the values already in the controls and ColnEntVar
            ' when it is called.
            objOutDs = objOMan.FnFetchFrmDB(objXmlStr, blnAllowOverride)

            objXmlMsg.FuncGetXMLString(objOutDs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnGetUnauthorised = objOutDs(0)

            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function

    '-------------------------------------------------------------------------------------
    '  Purpose   : Process to return values
    '	Parameters: No Parameters
    '	Return    : String DBProcessing result
    '-------------------------------------------------------------------------------------
    Function FnGetHistoryValues() As String
        ' Same sequence again: assign controls to dsFlds, stamp evDateTime, serialise, fetch, pass
        ' the reply back, run FnExecuteTask(False).
        Try

            'Functionality to assign dataset
            FnAssignToDataset()

            '------------------------------------------------------------------------
            '   Add General Entry & other values into Column Entry Variables.
            '------------------------------------------------------------------------
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)

            Dim objXmlStr, objOutDs() As String
            objXmlStr = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            objOutDs = objOMan.FnFetchFrmDB(objXmlStr, blnAllowOverride)

            objXmlMsg.FuncGetXMLString(objOutDs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnGetHistoryValues = objOutDs(0)

            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function

    '-------------------------------------------------------------------------------------
    '  Purpose   : Process to return values
    '	Parameters: No Parameters
    '	Return    : String DBProcessing result
    '-------------------------------------------------------------------------------------
    Function FnGetDraftValues() As String
        ' Another identical copy of the fetch sequence; only the function name that receives
        ' element 0 differs.
        Try

            'Functionality to assign dataset
            FnAssignToDataset()

            '------------------------------------------------------------------------
            '   Add General Entry & other values into Column Entry Variables.
            '------------------------------------------------------------------------
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)

            Dim objXmlStr, objOutDs() As String
            objXmlStr = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            ' Goes to the same FnFetchFrmDB as the other fetch functions with the same arguments.
            objOutDs = objOMan.FnFetchFrmDB(objXmlStr, blnAllowOverride)

            objXmlMsg.FuncGetXMLString(objOutDs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnGetDraftValues = objOutDs(0)

            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function

    '-------------------------------------------------------------------------------------
    '  Purpose   : Process to Delete rows
    '	Parameters: No Parameters
    '	Return    : String DBProcessing result
    '-------------------------------------------------------------------------------------
    Function FnDeleteValues() As String
        ' Same request sequence as the fetch functions, but the serialised XML goes to
        ' objOMan.FnDeleteFrmDB instead of FnFetchFrmDB. Element 0 of the reply is still returned
        ' and element 1 is still passed back to objXmlMsg.
        Try

            'Functionality to assign dataset
            FnAssignToDataset()

            '------------------------------------------------------------------------
            '   Add General Entry & other values into Column Entry Variables.
            '------------------------------------------------------------------------
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)

            Dim objXmlStr, objOutDs() As String
            objXmlStr = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            ' The lines after this call index the delete reply exactly like a fetch reply, so it
            ' must also hold at least two elements.
            objOutDs = objOMan.FnDeleteFrmDB(objXmlStr, blnAllowOverride)

            objXmlMsg.FuncGetXMLString(objOutDs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnDeleteValues = objOutDs(0)

            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function

    '---------------------------------------------------------------------------------------------------
    '	Purpose		: Function to declare tables, columns of dataset
    '	Parameters	: None
    '	Return		: object
    '----------------------------------------------------------------------------------------------------
    Function FnInitDataset()
        ' Has no As clause, so it returns Object, and since nothing is assigned to its name it
        ' returns Nothing. It is useful only for its effect on dsFlds, and the same holds for the
        ' other untyped functions below.
        Try

            Dim objCol As DataColumnCollection
            Dim objRow As DataRow

            ' A new DataSet is created on every call, so calling this again discards every value
            ' dsFlds held before. DataSetName becomes the root element name if the DataSet is
            ' written as XML through its own methods.
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"


            '-------------------------------------------------------------------------------------------------------
            'Table Definition for TBLCONTROL table
            dsFlds.Tables.Add("TBLCONTROL")
            ' The single row is added before any columns exist. ADO.NET gives existing rows each
            ' new column's default value, DBNull here, so every field starts as DBNull until
            ' FnAssignToDataset fills it.
            objRow = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(objRow)
            'Add the columns required for table 
            objCol = dsFlds.Tables("TBLCONTROL").Columns
            With objCol
                ' These column names are the keys that FnAssignToDataset writes and
                ' FnRetriveFromDs reads. Renaming or removing one means changing all three places,
                ' or the lookup by name throws ArgumentException.
                .Add("CHKForIDH", System.Type.GetType("System.String"))
                .Add("Image", System.Type.GetType("System.String"))
                .Add("ShareAmount", System.Type.GetType("System.String"))
                .Add("BOXML", System.Type.GetType("System.String"))
                ' HdrCnt and GetGridRowsCnt are the only Int32 columns in this table. A value
                ' assigned to them must convert to an integer, or the DataRow setter throws.
                .Add("HdrCnt", System.Type.GetType("System.Int32"))
                .Add("TotalXML", System.Type.GetType("System.String"))
                .Add("DeletedRec", System.Type.GetType("System.String"))
                .Add("AppropReq", System.Type.GetType("System.String"))
                .Add("PendingApp", System.Type.GetType("System.String"))
                .Add("ActualApp", System.Type.GetType("System.String"))
                .Add("BusnColumns", System.Type.GetType("System.String"))
                .Add("BusnHdnColumns", System.Type.GetType("System.String"))
                .Add("GetGridRowsCnt", System.Type.GetType("System.Int32"))
                .Add("OprBrID", System.Type.GetType("System.String"))
                .Add("OprtnMode", System.Type.GetType("System.String"))
                .Add("TxnSrc", System.Type.GetType("System.String"))
                .Add("ImageHdn", System.Type.GetType("System.String"))
                .Add("CusID", System.Type.GetType("System.String"))
            End With

            '-------------------------------------------------------------------------------------------------------
            'Table Definition for CUS_tShrInstLdgrHdr table
            dsFlds.Tables.Add("CUS_tShrInstLdgrHdr")
            objRow = dsFlds.Tables("CUS_tShrInstLdgrHdr").NewRow
            ' This table also gets its one row before its columns are added, so the guards in the
            ' assign and retrieve functions find the row already present after initialisation.
            dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows.Add(objRow)
            'Add the columns required for table 
            objCol = dsFlds.Tables("CUS_tShrInstLdgrHdr").Columns
            With objCol
                ' Each D-prefixed column is filled from a DTXT text box and its partner from the
                ' matching TXT control, so the two columns of a pair can hold different values.
                .Add("DOprID", System.Type.GetType("System.String"))
                .Add("OprID", System.Type.GetType("System.String"))
                .Add("BusnDt", System.Type.GetType("System.String"))
                .Add("CyID", System.Type.GetType("System.String"))
                ' InsGrpID and NoOfShr are typed Double and are fed from NumericValue properties.
                ' ShrAmt is stored as the label's text string instead.
                .Add("InsGrpID", System.Type.GetType("System.Double"))
                .Add("DBrID", System.Type.GetType("System.String"))
                .Add("BrID", System.Type.GetType("System.String"))
                .Add("PrdID", System.Type.GetType("System.String"))
                .Add("DAcctID", System.Type.GetType("System.String"))
                .Add("AcctID", System.Type.GetType("System.String"))
                .Add("NoOfShr", System.Type.GetType("System.Double"))
                .Add("ShrAmt", System.Type.GetType("System.String"))
                .Add("CertNo", System.Type.GetType("System.String"))
                .Add("DistFrom", System.Type.GetType("System.String"))
                .Add("DistTo", System.Type.GetType("System.String"))
            End With

            '-------------------------------------------------------------------------------------------------------
            'Table Definition for TBLCONTROLDEF table
            dsFlds.Tables.Add("TBLCONTROLDEF")
            objRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(objRow)
            'Add the columns required for table 
            objCol = dsFlds.Tables("TBLCONTROLDEF").Columns
            With objCol
                ' The four TBLCONTROLDEF columns mirror four hidden fields one to one, for example
                ' HDU_PK_ID from HDN_HDU_PK_ID.
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With

            '-------------------------------------------------------------------------------------------------------
            'Table Definition for TBLOMTASK table
            dsFlds.Tables.Add("TBLOMTASK")
            objRow = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(objRow)
            'Add the columns required for table 
            objCol = dsFlds.Tables("TBLOMTASK").Columns
            With objCol
                ' No TBLOMTASK column is written or read by name in this file; the table reaches
                ' ProcClearOMTaskDS and FnGetOMTaskGroup only through dsFlds.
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

    '---------------------------------------------------------------------------------------------------
    '	Purpose		: Function to assign value to Dataset
    '	Parameters	: None
    '	Return		: object
    '----------------------------------------------------------------------------------------------------
    Function FnAssignToDataset()
        ' Copies control values into row 0 of each table. Each guard lets it run even on a table
        ' left with no rows, since Rows(0) on an empty table throws IndexOutOfRangeException.
        ' dsFlds must already exist, or the first table lookup throws NullReferenceException.
        Try

            Dim objRow As DataRow

            '-------------------------------
            '------------------------------
            'Add new row if no rows exists
            '------------------------------
            '-------------------------------
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                objRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(objRow)
            End If
            ' Only row 0 is ever written, so each table acts as a single record, and any further
            ' rows are ignored.
            objRow = dsFlds.Tables("TBLCONTROL").Rows(0)

            '-------------------------------
            'Add values to respective fields
            '-------------------------------
            objRow("CHKForIDH") = FnRtnBlnValue(CHKCHKForIDH)
            ' Image and ImageHdn are both taken from HDNImageHdn, so the two columns always hold
            ' the same value when written here.
            objRow("Image") = HDNImageHdn.Value.ToString
            objRow("ShareAmount") = LBLShareAmount.Text.ToString
            ' These ten values come from the TTBShrPurchase control and are written back to the
            ' same properties in FnRetriveFromDs, so the grid's state travels with the rest of the
            ' request.
            objRow("BOXML") = TTBShrPurchase.GetXML
            objRow("HdrCnt") = TTBShrPurchase.GetHdrCnt
            objRow("TotalXML") = TTBShrPurchase.GetTotalXML
            objRow("DeletedRec") = TTBShrPurchase.GetDeletedRec
            ' AppropReq is the one column here whose name differs from the property it stores: it
            ' holds ShowPending.
            objRow("AppropReq") = TTBShrPurchase.ShowPending
            objRow("PendingApp") = TTBShrPurchase.GetPendingApp
            objRow("ActualApp") = TTBShrPurchase.GetActualApp
            objRow("BusnColumns") = TTBShrPurchase.BusnColumns
            objRow("BusnHdnColumns") = TTBShrPurchase.BusnHdnColumns
            objRow("GetGridRowsCnt") = TTBShrPurchase.GetGridRowsCnt
            objRow("OprBrID") = HDNOprBrID.Value.ToString
            objRow("OprtnMode") = HDNOprtnMode.Value.ToString
            objRow("TxnSrc") = HDNTxnSrc.Value.ToString
            objRow("ImageHdn") = HDNImageHdn.Value.ToString
            objRow("CusID") = HDNCusID.Value.ToString

            objRow = Nothing

            '-------------------------------
            '------------------------------
            'Add new row if no rows exists
            '------------------------------
            '-------------------------------
            If dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows.Count <= 0 Then
                objRow = dsFlds.Tables("CUS_tShrInstLdgrHdr").NewRow
                dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows.Add(objRow)
            End If
            objRow = dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows(0)

            '-------------------------------
            'Add values to respective fields
            '-------------------------------
            objRow("DOprID") = DTXTOprID.Text.ToString
            ' CType to TextBox throws InvalidCastException if TXTOprID is not a TextBox. The same
            ' cast is used for every TXT control here, and for the TTN controls when they are
            ' written back.
            objRow("OprID") = CType(TXTOprID, TextBox).Text.ToString
            objRow("BusnDt") = LBLBusnDt.Text.ToString
            ' An item must be selected in CBOCyID. If SelectedItem is Nothing, reading Value
            ' throws NullReferenceException, which the Catch rethrows.
            objRow("CyID") = CBOCyID.SelectedItem.Value.ToString
            ' NumericValue is stored in a Double column, so the DataRow converts it on assignment;
            ' a value of 12, for example, is held as 12.0.
            objRow("InsGrpID") = TTNInsGrpID.NumericValue
            objRow("DBrID") = DTXTBrID.Text.ToString
            objRow("BrID") = CType(TXTBrID, TextBox).Text.ToString
            objRow("PrdID") = HDNPrdID.Value.ToString
            objRow("DAcctID") = DTXTAcctID.Text.ToString
            objRow("AcctID") = CType(TXTAcctID, TextBox).Text.ToString
            objRow("NoOfShr") = TTNNoOfShr.NumericValue
            objRow("ShrAmt") = LBLShrAmt.Text.ToString
            objRow("CertNo") = CType(TXTCertNo, TextBox).Text.ToString
            objRow("DistFrom") = CType(TXTDistFrom, TextBox).Text.ToString
            objRow("DistTo") = CType(TXTDistTo, TextBox).Text.ToString

            objRow = Nothing

            '-------------------------------
            '------------------------------
            'Add new row if no rows exists
            '------------------------------
            '-------------------------------
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                objRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(objRow)
            End If
            objRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)

            '-------------------------------
            'Add values to respective fields
            '-------------------------------
            objRow("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
            objRow("URL") = HDN_URL.Value.ToString
            objRow("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
            objRow("DisableAll") = HDNDisableAll.Value.ToString

            objRow = Nothing

            '-------------------------------
            '------------------------------
            'Add new row if no rows exists
            '------------------------------
            '-------------------------------
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                ' Unlike the other three tables, TBLOMTASK gets no field assignment here. Its row
                ' is only guaranteed to exist before ProcClearOMTaskDS receives the whole DataSet.
                objRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(objRow)
            End If

            '-------------------------------------------------------
            'Add values to respective fields Replace Id to CTLID
            '-------------------------------------------------------
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try

    End Function

    '---------------------------------------------------------------------------------------------------
    '	Purpose		:	Function to assign Dataset values to controls
    '	Parameters	:	None
    '	Return		:	object
    '----------------------------------------------------------------------------------------------------
    Function FnRetriveFromDs()
        ' Reverse of FnAssignToDataset: reads row 0 of each table into the same controls, mapping
        ' column to control exactly as that function maps control to column. Each value passes
        ' through FnChkDBNull with a type name before the CType conversion.
        Try

            ' The four status labels are filled through FnRtnColValue from column entry values,
            ' not from any table in dsFlds.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim objRow As DataRow

            '-------------------------------
            '------------------------------
            'Add new row if no rows exists
            '------------------------------
            '-------------------------------
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                objRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(objRow)
            End If
            objRow = dsFlds.Tables("TBLCONTROL").Rows(0)

            '-------------------------------
            'Assign Value to Fields
            '-------------------------------
            FnSetBlnValue(CHKCHKForIDH, CType(FnChkDBNull(objRow("CHKForIDH"), "String"), String))
            ' HDNImageHdn is set twice, from Image here and from ImageHdn further down, so the
            ' ImageHdn column decides its final value.
            HDNImageHdn.Value = CType(FnChkDBNull(objRow("Image"), "String"), String)
            LBLShareAmount.Text = CType(FnChkDBNull(objRow("ShareAmount"), "String"), String)
            TTBShrPurchase.GetXML = CType(FnChkDBNull(objRow("BOXML"), "String"), String)
            ' The type name "Int32" goes to FnChkDBNull before the cast to Int32, and the grid's
            ' count properties take these integers back.
            TTBShrPurchase.GetHdrCnt = CType(FnChkDBNull(objRow("HdrCnt"), "Int32"), Int32)
            TTBShrPurchase.GetTotalXML = CType(FnChkDBNull(objRow("TotalXML"), "String"), String)
            TTBShrPurchase.GetDeletedRec = CType(FnChkDBNull(objRow("DeletedRec"), "String"), String)
            TTBShrPurchase.ShowPending = CType(FnChkDBNull(objRow("AppropReq"), "String"), String)
            TTBShrPurchase.GetPendingApp = CType(FnChkDBNull(objRow("PendingApp"), "String"), String)
            TTBShrPurchase.GetActualApp = CType(FnChkDBNull(objRow("ActualApp"), "String"), String)
            TTBShrPurchase.BusnColumns = CType(FnChkDBNull(objRow("BusnColumns"), "String"), String)
            TTBShrPurchase.BusnHdnColumns = CType(FnChkDBNull(objRow("BusnHdnColumns"), "String"), String)
            TTBShrPurchase.GetGridRowsCnt = CType(FnChkDBNull(objRow("GetGridRowsCnt"), "Int32"), Int32)
            HDNOprBrID.Value = CType(FnChkDBNull(objRow("OprBrID"), "String"), String)
            HDNOprtnMode.Value = CType(FnChkDBNull(objRow("OprtnMode"), "String"), String)
            HDNTxnSrc.Value = CType(FnChkDBNull(objRow("TxnSrc"), "String"), String)
            HDNImageHdn.Value = CType(FnChkDBNull(objRow("ImageHdn"), "String"), String)
            HDNCusID.Value = CType(FnChkDBNull(objRow("CusID"), "String"), String)

            objRow = Nothing

            '-------------------------------
            '------------------------------
            'Add new row if no rows exists
            '------------------------------
            '-------------------------------
            If dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows.Count <= 0 Then
                objRow = dsFlds.Tables("CUS_tShrInstLdgrHdr").NewRow
                dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows.Add(objRow)
            End If
            objRow = dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows(0)

            '-------------------------------
            'Assign Value to Fields
            '-------------------------------
            DTXTOprID.Text = CType(FnChkDBNull(objRow("DOprID"), "String"), String)
            ' Each DTXT and TXT pair is restored from its own column, so both halves keep whatever
            ' separate values were stored.
            CType(TXTOprID, TextBox).Text = CType(FnChkDBNull(objRow("OprID"), "String"), String)
            LBLBusnDt.Text = CType(FnChkDBNull(objRow("BusnDt"), "String"), String)
            ' ClearSelection comes first because the earlier selection would otherwise stay set
            ' alongside the new one. A DropDownList with more than one selected item throws an
            ' HttpException when it is rendered.
            CBOCyID.ClearSelection()
            ' A stored currency that is not among the list items leaves no item selected.
            If Not IsNothing(CBOCyID.Items.FindByValue(CType(FnChkDBNull(objRow("CyID"), "String"), String))) Then CBOCyID.Items.FindByValue(CType(FnChkDBNull(objRow("CyID"), "String"), String)).Selected = True
            ' The Double value is turned into text with CType, which follows the current culture;
            ' 12.0, for example, becomes "12".
            CType(TTNInsGrpID, TextBox).Text = CType(FnChkDBNull(objRow("InsGrpID"), "Double"), String)
            DTXTBrID.Text = CType(FnChkDBNull(objRow("DBrID"), "String"), String)
            CType(TXTBrID, TextBox).Text = CType(FnChkDBNull(objRow("BrID"), "String"), String)
            HDNPrdID.Value = CType(FnChkDBNull(objRow("PrdID"), "String"), String)
            DTXTAcctID.Text = CType(FnChkDBNull(objRow("DAcctID"), "String"), String)
            CType(TXTAcctID, TextBox).Text = CType(FnChkDBNull(objRow("AcctID"), "String"), String)
            CType(TTNNoOfShr, TextBox).Text = CType(FnChkDBNull(objRow("NoOfShr"), "Double"), String)
            LBLShrAmt.Text = CType(FnChkDBNull(objRow("ShrAmt"), "String"), String)
            CType(TXTCertNo, TextBox).Text = CType(FnChkDBNull(objRow("CertNo"), "String"), String)
            CType(TXTDistFrom, TextBox).Text = CType(FnChkDBNull(objRow("DistFrom"), "String"), String)
            CType(TXTDistTo, TextBox).Text = CType(FnChkDBNull(objRow("DistTo"), "String"), String)

            objRow = Nothing

            '-------------------------------
            '------------------------------
            'Add new row if no rows exists
            '------------------------------
            '-------------------------------
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                objRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(objRow)
            End If
            objRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)

            '-------------------------------
            'Assign Value to Fields
            '-------------------------------
            HDN_HDU_PK_ID.Value = CType(FnChkDBNull(objRow("HDU_PK_ID"), "String"), String)
            HDN_URL.Value = CType(FnChkDBNull(objRow("URL"), "String"), String)
            HdnDynTlBrChange.Value = CType(FnChkDBNull(objRow("DynTlBrChange"), "String"), String)
            HDNDisableAll.Value = CType(FnChkDBNull(objRow("DisableAll"), "String"), String)

            objRow = Nothing

            '-------------------------------
            '------------------------------
            'Add new row if no rows exists
            '------------------------------
            '-------------------------------
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                ' As in FnAssignToDataset, TBLOMTASK is only guaranteed a row. No column of it is
                ' read here, and the whole DataSet is handed to FnGetOMTaskGroup.
                objRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(objRow)
            End If

            '-------------------------------
            'Assign Value to OMTask
            '-------------------------------
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try

    End Function

    '---------------------------------------------------------------------------------------------------
    '  Purpose      :   Function to clear parent form controls
    '	Parameters	 :	None
    '	Return		 : 	object
    '----------------------------------------------------------------------------------------------------
    Function FnClearParentFrmCtls()
        Try

        Catch
            Throw
        End Try

    End Function


    '-------------------------------------------------------------------------------------
    '  Purpose      :   Function to clear controls
    '	Parameters	 :	None
    '	Return		 : 	object
    '-------------------------------------------------------------------------------------
    Function FnClearCtls()
        ' Resets the entry fields to empty strings. It leaves CBOCyID, LBLBusnDt, HDNPrdID,
        ' HDNOprBrID, HDNOprtnMode and HDNTxnSrc untouched, along with the key fields that
        ' FnClearKeyCtls handles.
        Try
            DTXTBrID.Text = ""
            CType(TXTBrID, TextBox).Text = ""
            DTXTAcctID.Text = ""
            CType(TXTAcctID, TextBox).Text = ""
            CType(TTNNoOfShr, TextBox).Text = ""
            LBLShrAmt.Text = ""
            LBLShareAmount.Text = ""
            CType(TXTCertNo, TextBox).Text = ""
            CType(TXTDistFrom, TextBox).Text = ""
            CType(TXTDistTo, TextBox).Text = ""
            ' The grid is cleared in every ToolTxt mode except "N"; with "N" its state survives
            ' while the other fields are emptied. Trim makes spaces around the letter irrelevant.
            If ToolTxt.Value.Trim <> "N" Then
                TTBShrPurchase.Clear()
            End If
            HDNImageHdn.Value = ""
            HDNCusID.Value = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch
            Throw
        End Try

    End Function


    '-------------------------------------------------------------------------------------
    '  Purpose      :   Function to clear parent form key controls
    '	Parameters	 :	None
    '	Return		 : 	object
    '-------------------------------------------------------------------------------------
    Function FnClearParentFrmKeyCtls()
        Try

        Catch
            Throw
        End Try

    End Function

    '-------------------------------------------------------------------------------------
    '  Purpose      :   Function to clear key controls
    '	Parameters	 :	None
    '	Return		 : 	object
    '-------------------------------------------------------------------------------------
    Function FnClearKeyCtls()
        Try
            ' Clears the checkbox, DTXTOprID, TXTOprID and TTNInsGrpID, none of which FnClearCtls
            ' touches, so calling both empties every field either one resets.
            FnSetBlnValue(CHKCHKForIDH, False)
            DTXTOprID.Text = ""
            CType(TXTOprID, TextBox).Text = ""
            CType(TTNInsGrpID, TextBox).Text = ""
        Catch
            Throw
        End Try

    End Function

    '-------------------------------------------------------------------------------------
    '  Purpose      :   Function to set focus to the first control
    '	Parameters	 :	None
    '	Return		 : 	object
    '-------------------------------------------------------------------------------------
    Function FnFocusToFirstCtl()
        Try
            ' Both branches of the IsChildPage test act the same way: focus goes to CBOCyID only
            ' when it is enabled, and otherwise no focus call is made.
            If IsChildPage = True Then
                If CBOCyID.Enabled = True Then
                    SetFocus("CBOCyID")
                End If
            Else
                If CBOCyID.Enabled = True Then
                    SetFocus("CBOCyID")
                End If
            End If
        Catch
            Throw
        End Try

    End Function

    '-------------------------------------------------------------------------------------
    '  Purpose      :   Function to enable parent form controls
    '	Parameters	 :	Enabled - Boolean
    '	Return		 : 	object
    '-------------------------------------------------------------------------------------
    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try


        Catch
            Throw
        End Try

    End Function

    '-------------------------------------------------------------------------------------
    '  Purpose      :   Function to enable controls
    '	Parameters	 :	Enabled - Boolean
    '	Return		 : 	object
    '-------------------------------------------------------------------------------------
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            ' Enables or disables the non-key inputs as a group. The controls cleared by
            ' FnClearKeyCtls are not touched here.
            CBOCyID.Enabled = Enabled
            CType(TXTBrID, WebControl).Enabled = Enabled
            CType(TXTAcctID, WebControl).Enabled = Enabled
            ' IMGImage is switched through a Disabled property rather than Enabled, so the value
            ' is inverted: Enabled = True gives Disabled = False.
            IMGImage.Disabled = Not Enabled
            CType(TTNNoOfShr, WebControl).Enabled = Enabled
            LBLShrAmt.Enabled = Enabled
            LBLShareAmount.Enabled = Enabled
            CType(TXTCertNo, WebControl).Enabled = Enabled
            CType(TXTDistFrom, WebControl).Enabled = Enabled
            CType(TXTDistTo, WebControl).Enabled = Enabled
            ' TTBShrPurchase.Enabled always follows the argument; only EnableGrid below is
            ' overridden by the ToolTxt mode.
            TTBShrPurchase.Enabled = Enabled
            ' In modes U, H and V the grid stays enabled even when Enabled is False, so it remains
            ' usable while the other inputs are locked. In every other mode, including a blank
            ' ToolTxt, it follows Enabled.
            If ToolTxt.Value.Trim = "U" Or ToolTxt.Value.Trim = "H" Or ToolTxt.Value.Trim = "V" Then
                TTBShrPurchase.EnableGrid = True
            Else
                TTBShrPurchase.EnableGrid = Enabled
            End If

        Catch
            Throw
        End Try

    End Function


    '-------------------------------------------------------------------------------------
    '  Purpose      :   Function to enable parent form button controls
    '	Parameters	 :	Enabled - Boolean
    '	Return		 : 	object
    '-------------------------------------------------------------------------------------
    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try

    End Function

#End Region

End Class
