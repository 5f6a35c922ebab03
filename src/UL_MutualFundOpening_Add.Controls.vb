' Moves a page's field values between its web controls and the four single-row tables of the
' DataSet dsFlds, and runs the fetch and delete round trips through objOMan and objXmlMsg.
' FnInitDataset must run first, because every other method looks up tables and columns by name and
' a missing table name makes Tables(name) return Nothing. FnAssignToDataset copies controls into
' the rows, the four round-trip methods then serialize dsFlds and hand the reply to
' objXmlMsg.FuncGetXMLString, and FnRetriveFromDs copies rows back into the controls. The clear
' and enable methods set control contents and states by mode, and several have empty bodies.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Mail
Imports WELNONO.ELPlus
Imports HTMLEdit
Imports WELNONO.DO_Exceptions
Imports WELNONO.DO_COMMON
Imports WELNONO.UTIL_CustomTypes
Imports WELNONO.UTIL_CustomXMLTypes
Imports WELNONO.BOGetDAttrVals

Partial Public Class UL_MutualFundOpening_Add
    Inherits System.Web.UI.Page

#Region " FnGetUnauthorised() : To Get the Unauthorised records"

    Public Function FnGetUnauthorised() As String
        ' Each method here wraps its body in Try with a bare Throw, so any exception reaches the
        ' caller unchanged with its original stack trace.
        Try
            FnAssignToDataset()
            ' evDateTime is set before FuncSetXMLString runs, so the serialized request carries a
            ' timestamp formatted by Global_asax.DateFormat at the moment of the call.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' The request XML is built from ColnEntVar and the freshly assigned dsFlds. The reply
            ' is indexed at 0 and 1, so FnFetchFrmDB must return at least two elements or an
            ' IndexOutOfRangeException is rethrown.
            Dim arrOutput() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrOutput(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' The result is assigned before FnExecuteTask runs. If FnExecuteTask throws, the
            ' caller gets the exception and not this string.
            FnGetUnauthorised = arrOutput(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function

#End Region

#Region " FnGetHistoryValues() : To get History values "

    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Nothing in this body differs from FnGetUnauthorised. It builds the same request XML
            ' and makes the same FnFetchFrmDB call.
            Dim arrOutput() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrOutput(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = arrOutput(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function

#End Region

#Region " FnGetDraftValues() : To get Draft values"

    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' This is the same request and reply handling as the other fetch methods, with
            ' identical arguments to FnFetchFrmDB.
            Dim arrOutput() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrOutput(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = arrOutput(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function

#End Region

#Region " FnDeleteValues() : To get Delete values"

    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' This differs from the fetch methods only in calling FnDeleteFrmDB. The request is
            ' built the same way, and element 1 of the reply is handed to FuncGetXMLString like
            ' theirs.
            Dim arrOutput() As String = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrOutput(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = arrOutput(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try

    End Function

#End Region

#Region " FnInitDataset() : For holding the values in the control in the form of dataset"


    'TBL: INT_tInstLdgrHdr
    Public Function FnInitDataset()
        ' The method is declared without a return type and never sets one, so callers receive
        ' Nothing. It replaces dsFlds entirely, discarding any earlier tables and values.
        Try
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("TBLCONTROL")
            ' The row is added before any column exists. ADO.NET fills that row with DBNull for
            ' each column added afterwards, so every field starts as DBNull.
            Dim dr As DataRow = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            Dim dc As DataColumnCollection = dsFlds.Tables("TBLCONTROL").Columns
            With dc
                ' These column names are the keys that FnAssignToDataset and FnRetriveFromDs use
                ' with Item. A name used there but missing here raises ArgumentException.
                .Add("OprBrID", Type.GetType("System.String"))
                .Add("CHKForIDH", Type.GetType("System.String"))
                .Add("BOXML", Type.GetType("System.String"))
                ' HdrCnt and GetGridRowsCnt are typed Int32, so a grid value that cannot convert
                ' to an integer makes the assignment in FnAssignToDataset throw ArgumentException.
                .Add("HdrCnt", Type.GetType("System.Int32"))
                .Add("TotalXML", Type.GetType("System.String"))
                .Add("DeletedRec", Type.GetType("System.String"))
                .Add("AppropReq", Type.GetType("System.String"))
                .Add("PendingApp", Type.GetType("System.String"))
                .Add("ActualApp", Type.GetType("System.String"))
                .Add("BusnColumns", Type.GetType("System.String"))
                .Add("BusnHdnColumns", Type.GetType("System.String"))
                .Add("GetGridRowsCnt", Type.GetType("System.Int32"))
                .Add("Oprtn", Type.GetType("System.String"))
                .Add("TxnSrc", Type.GetType("System.String"))
                .Add("ScrID", Type.GetType("System.String"))
            End With

            ' These are the business fields. InsGrpID is the only numeric column, while
            ' PurchaseValue is stored as the raw text of its text box.
            dsFlds.Tables.Add("INT_tInstLdgrHdr")
            dr = dsFlds.Tables("INT_tInstLdgrHdr").NewRow()
            dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(dr)
            dc = dsFlds.Tables("INT_tInstLdgrHdr").Columns
            With dc
                .Add("DOprID", Type.GetType("System.String"))
                .Add("OprID", Type.GetType("System.String"))
                .Add("BusnDt", Type.GetType("System.String"))
                .Add("InsGrpID", Type.GetType("System.Double"))
                .Add("CyID", Type.GetType("System.String"))
                .Add("DBrID", Type.GetType("System.String"))
                .Add("BrID", Type.GetType("System.String"))
                .Add("DAcctID", Type.GetType("System.String"))
                .Add("AcctID", Type.GetType("System.String"))
                .Add("PrdID", Type.GetType("System.String"))
                .Add("PurchaseValue", Type.GetType("System.String"))
            End With


            ' The columns hold the hidden-field page state written in FnAssignToDataset and
            ' restored in FnRetriveFromDs.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            dr = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            dc = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dc
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
                .Add("DisableAll", Type.GetType("System.String"))

            End With
            ' No control values are written into this table here. Its single row is handed to
            ' ProcClearOMTaskDS in FnAssignToDataset and to FnGetOMTaskGroup in FnRetriveFromDs.
            dsFlds.Tables.Add("TBLOMTASK")
            dr = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            dc = dsFlds.Tables("TBLOMTASK").Columns
            With dc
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

#End Region

#Region "FnAssignToDataset() : Assigning the  table to dataset"

    Public Function FnAssignToDataset()
        Try
            ' If the table has been emptied since FnInitDataset, a fresh row is added so that
            ' Rows(0) below exists. Every table in this method is guarded the same way.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drControl As DataRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drControl)
            End If
            With CType(dsFlds.Tables("TBLCONTROL").Rows(0), DataRow)
                .Item("OprBrID") = HDNOprBrID.Value.ToString()
                .Item("CHKForIDH") = FnRtnBlnValue(CHKCHKForIDH)
                ' These lines save the state of the TTBIntAcctTxn grid along with the form, so the
                ' grid can be rebuilt by the mirror assignments in FnRetriveFromDs.
                .Item("BOXML") = TTBIntAcctTxn.GetXML
                .Item("HdrCnt") = TTBIntAcctTxn.GetHdrCnt
                .Item("TotalXML") = TTBIntAcctTxn.GetTotalXML
                .Item("DeletedRec") = TTBIntAcctTxn.GetDeletedRec
                ' The AppropReq column carries the grid's ShowPending value, and FnRetriveFromDs
                ' writes it back to ShowPending.
                .Item("AppropReq") = TTBIntAcctTxn.ShowPending
                .Item("PendingApp") = TTBIntAcctTxn.GetPendingApp
                .Item("ActualApp") = TTBIntAcctTxn.GetActualApp
                .Item("BusnColumns") = TTBIntAcctTxn.BusnColumns
                .Item("BusnHdnColumns") = TTBIntAcctTxn.BusnHdnColumns
                .Item("GetGridRowsCnt") = TTBIntAcctTxn.GetGridRowsCnt
                .Item("Oprtn") = HDNOprtn.Value.ToString()
                .Item("TxnSrc") = HDNTxnSrc.Value.ToString()
                .Item("ScrID") = HDNScrID.Value.ToString()
            End With


            If dsFlds.Tables("INT_tInstLdgrHdr").Rows.Count <= 0 Then
                Dim drHDR As DataRow = dsFlds.Tables("INT_tInstLdgrHdr").NewRow()
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(drHDR)
            End If
            With CType(dsFlds.Tables("INT_tInstLdgrHdr").Rows(0), DataRow)
                .Item("DOprID") = DTXTOprID.Text.ToString()
                .Item("OprID") = TXTOprID.Text.ToString()
                ' BusnDt comes from a label, so it round-trips whatever text is on display and is
                ' not user input.
                .Item("BusnDt") = LBLBusnDt.Text.ToString()
                ' InsGrpID is read through NumericValue here but restored through Text in
                ' FnRetriveFromDs.
                .Item("InsGrpID") = TTNInsGrpID.NumericValue
                ' This requires CBOCyID to have a selected item. SelectedItem is Nothing when none
                ' is selected, and reading its Value then throws.
                .Item("CyID") = CBOCyID.SelectedItem.Value.ToString()
                .Item("DBrID") = DTXTBrID.Text.ToString()
                .Item("BrID") = TXTBrID.Text.ToString()
                .Item("DAcctID") = DTXTAcctID.Text.ToString()
                .Item("AcctID") = TXTAcctID.Text.ToString()
                ' PrdID lives only in a hidden field, so it persists across postbacks without
                ' being shown.
                .Item("PrdID") = HDNPrdID.Value.ToString()
                .Item("PurchaseValue") = TxtPurchaseValue.Text.ToString()
            End With


            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drCTLDEF As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drCTLDEF)
            End If

            With CType(dsFlds.Tables("TBLCONTROLDEF").Rows(0), DataRow)

                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString()
                .Item("URL") = HDN_URL.Value.ToString()
                .Item("DynTlBrChange") = HDNDynTlBrChange.Value.ToString()
                .Item("DisableAll") = HDNDisableAll.Value.ToString()

            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drOMTASK As DataRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drOMTASK)
            End If
            ' The OMTASK row is guaranteed to exist before ProcClearOMTaskDS receives the dataset.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " FnRetriveFromDs() : Retriving from dataset"

    Public Function FnRetriveFromDs()
        Try

            ' The ev-prefixed names are not columns of the four tables FnInitDataset builds. They
            ' are read through FnRtnColValue before any table row is touched.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            ' A row added here holds DBNull in every column. Each control below then receives
            ' whatever FnChkDBNull returns for DBNull under the given type name.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drControl As DataRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drControl)
            End If

            ' This mirrors FnAssignToDataset column for column. Adding a field means editing
            ' FnInitDataset, FnAssignToDataset and this method together.
            With CType(dsFlds.Tables("TBLCONTROL").Rows(0), DataRow)
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
                FnSetBlnValue(CHKCHKForIDH, FnChkDBNull(.Item("CHKForIDH"), "String"))
                TTBIntAcctTxn.GetXML = FnChkDBNull(.Item("BOXML"), "String")
                ' The type names passed to FnChkDBNull match the column types declared in
                ' FnInitDataset, such as "Int32" for HdrCnt and "Double" for InsGrpID.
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
                Dim drHDR As DataRow = dsFlds.Tables("INT_tInstLdgrHdr").NewRow()
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(drHDR)
            End If

            With CType(dsFlds.Tables("INT_tInstLdgrHdr").Rows(0), DataRow)

                DTXTOprID.Text = FnChkDBNull(.Item("DOprID"), "String")
                TXTOprID.Text = FnChkDBNull(.Item("OprID"), "String")
                LBLBusnDt.Text = FnChkDBNull(.Item("BusnDt"), "String")
                TTNInsGrpID.Text = FnChkDBNull(.Item("InsGrpID"), "Double")
                ' Clearing first stops the earlier choice from staying selected alongside the item
                ' chosen next.
                CBOCyID.ClearSelection()
                ' A stored CyID that no item in CBOCyID carries leaves no item selected.
                If Not IsNothing(CBOCyID.Items.FindByValue(FnChkDBNull(.Item("CyID"), "String"))) Then CBOCyID.Items.FindByValue(FnChkDBNull(.Item("CyID"), "String")).Selected = True
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DTXTAcctID.Text = FnChkDBNull(.Item("DAcctID"), "String")
                TXTAcctID.Text = FnChkDBNull(.Item("AcctID"), "String")
                HDNPrdID.Value = FnChkDBNull(.Item("PrdID"), "String")
                TxtPurchaseValue.Text = FnChkDBNull(.Item("PurchaseValue"), "String")
            End With


            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drTBLCONTROLDEF As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drTBLCONTROLDEF)
            End If
            With CType(dsFlds.Tables("TBLCONTROLDEF").Rows(0), DataRow)

                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HDNDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")

            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drOMTASK As DataRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drOMTASK)
            End If
            ' FnGetOMTaskGroup runs last, after every table is ensured to have a row and every
            ' control has been set.
            FnGetOMTaskGroup(dsFlds)

        Catch
            Throw
        End Try
    End Function

#End Region

#Region " FnClearParentFrmCtls() :For clearing the Parent Form  Controls. "

    ''' <summary>
    ''' The body contains no statements, so calling it has no effect.
    ''' </summary>
    Public Function FnClearParentFrmCtls()
        Try
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " FnClearCtls() :For clearing the Controls. "

    ''' <summary>
    ''' This clears the account fields, the purchase value and the hidden page state. OprID,
    ''' InsGrpID and the checkbox are cleared by FnClearKeyCtls, while BrID, CyID, BusnDt, PrdID and
    ''' OprBrID are reset by neither method.
    ''' </summary>
    Public Function FnClearCtls()
        Try
            DTXTAcctID.Text = ""
            TXTAcctID.Text = ""
            TxtPurchaseValue.Text = ""
            ' The grid keeps its rows when the trimmed ToolTxt value is "N". Any other value,
            ' including an empty one, clears it.
            If ToolTxt.Value.Trim() <> "N" Then
                TTBIntAcctTxn.Clear()
            End If
            ' Blanking HDU_PK_ID, URL and the toolbar flags means the next FnAssignToDataset
            ' writes empty strings into TBLCONTROL and TBLCONTROLDEF.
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

#End Region

#Region " FnClearParentFrmKeyCtls() :For clearing the Parent form Key Controls. "

    Public Function FnClearParentFrmKeyCtls()
        Try
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " FnClearKeyCtls() : For clearing the key Control Values. "

    Public Function FnClearKeyCtls()
        Try
            ' The checkbox is reset through the same string form, "False", that FnRetriveFromDs
            ' passes to FnSetBlnValue.
            FnSetBlnValue(CHKCHKForIDH, "False")
            DTXTOprID.Text = ""
            TXTOprID.Text = ""
            TTNInsGrpID.Text = ""
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " FnFocusToFirstCtl() : For focusing the first control. "

    Public Function FnFocusToFirstCtl()
        Try
            ' Both branches are identical, so IsChildPage does not change the outcome. Focus moves
            ' to CBOCyID only while it is enabled.
            If IsChildPage Then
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

#End Region

#Region " FnEnableParentFrmCtls() : For Enabling Controls. "
    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " FnEnableCtls() : For Enabling Controls. "

    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            ' These are the editable business controls. The key fields are handled by
            ' FnEnableKeyCtls and the find buttons by FnEnableSubCtls.
            CBOCyID.Enabled = Enabled
            TXTBrID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
            TTBIntAcctTxn.Enabled = Enabled
            ' In modes "U", "H" and "V" the grid stays enabled even when Enabled is False. In
            ' every other mode it follows Enabled.
            If ToolTxt.Value.Trim() = "U" Or ToolTxt.Value.Trim() = "H" Or ToolTxt.Value.Trim() = "V" Then
                TTBIntAcctTxn.EnableGrid = True
            Else
                TTBIntAcctTxn.EnableGrid = Enabled
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " FnEnableParentFrmBtnCtls() : For Enabling Button Controls. "

    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try

    End Function

#End Region

#Region " FnEnableBtnCtls() : For Enabling key Buttons. "

    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

#End Region

#Region " FnEnableParentFrmKeyCtls() : For Enabling the key controls of the parent form."

    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " FnEnableKeyCtls() : For Enabling the key controls."

    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            ' The BusnDt label is toggled together with the key inputs, although its value is
            ' never typed in.
            CHKCHKForIDH.Enabled = Enabled
            TXTOprID.Enabled = Enabled
            LBLBusnDt.Enabled = Enabled
            TTNInsGrpID.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " FnEnableParentFrmSubKeyCtls() : For Enabling the Sub key controls of the parent form."

    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " FnEnableSubKeyCtls() : For Enabling the key controls."

    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            ' These find buttons belong to the key fields InsGrpID and OprID. FnEnableSubCtls
            ' handles the BrID and AcctID buttons the same way.
            TTFTTNInsGrpID.Disabled = Not Enabled
            TTFTXTOprID.Disabled = Not Enabled
            ' The existing class is removed before one is added, so each button ends with a single
            ' class of either "find" or "finddisabled" matching its Disabled state.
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

#End Region

#Region " FnEnableParentFrmSubCtls() : For Enabling the Sub controls of the parent form."

    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " FnEnableSubCtls() : For Enabling the Sub controls."

    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
            ' Disabled is the inverse of Enabled. For example, FnEnableSubCtls(False) sets
            ' Disabled to True and applies the "finddisabled" class.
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

#End Region


#Region " FnGetOrSetAddDet(String CtlName,String TableName,Boolean SetXml)"
    ''' <summary>
    ''' Only the SetXml = True path does anything. It copies one column of row 0 of the named table
    ''' into Hdnxml. The table must exist in dsFlds with at least one row and the named column,
    ''' otherwise the lookup throws and the exception is rethrown.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
