' This partial page class keeps one record of text, date and drop-down fields plus a detail grid
' in a three-table DataSet (dsFlds) and moves it between the form controls and server calls.
' FnInitDataset builds the tables with one blank row each. FnAssignToDataset copies the controls
' into row 0 before every operational call, and that call sends dsFlds as XML to objOMan and
' parses the XML reply back into dsFlds. FnRetriveFromDs then copies row 0 back onto the controls.
' The action letter passes through Session("ParentPgAction") between FnAsgnSessionVar and
' FnRetSessionVar, and the clear and enable helpers split the fields into key and non-key groups.
Option Explicit On

Imports System
Imports System.Data
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports System.Web.Script.Serialization
Imports System.Math
Imports System.Data.SqlClient
Imports System.Xml
Imports TTCommon
Imports TTControl
Imports HDLDBTable
Imports TTDataAccess
Imports TTWMDBTable
Imports TTText
Imports Session_XMLData


Partial Public Class UL_FAM_Vehinsur : Inherits System.Web.UI.Page


#Region "****User defined functions Page control Data processing events "

#Region "************** Session and Property transfer functions ************** "

    ''' <summary>
    ''' Stores the first character of the operation tag in Session("ParentPgAction"), taken from
    ''' ViewState "OprtnTagTemp" when it is set and from column evOprtnTag otherwise; any tag
    ''' starting with "G" is stored as "N", so "G..." gives "N" while "A..." gives "A".
    ''' </summary>
    Function FnAsgnSessionVar() 'the function is used in case of the Grid Scr
        Try
            If Me.ViewState("OprtnTagTemp") <> Nothing Then
                If (Left(CType(Me.ViewState("OprtnTagTemp"), String), 1) = "G") Then
                    'If Action is not Grd control update then make PrntPgActionParent as New("N")
                    'If Action is Grd control update then make PrntPgActionParent as A("A")
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(CType(Me.ViewState("OprtnTagTemp"), String), 1)
                End If
            Else
                If Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)
                End If
            End If
        Catch
            ' A bare Throw rethrows the original exception with its stack trace unchanged; every
            ' method here uses the same pattern, so callers see the failure as if no Try existed.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reverses FnAsgnSessionVar: in view mode (StrScrType "V") the tag is forced to "V", otherwise
    ''' the stored Session letter is restored. The letter goes to ToolTxt and evOprtnTag, and
    ''' FnAssignToDataset then refreshes dsFlds from the controls.
    ''' </summary>
    Function FnRetSessionVar()
        Try
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = CType(Session("ParentPgAction"), String)
            End If
            ' evOprtnTag is set before FnAssignToDataset so that the tag and the field values are
            ' both current in the next request.
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "********************* Operational functions **********************"

    ''' <summary>
    ''' Sends the current form to objOMan.FnSetToDB and returns its status. The order of steps is
    ''' shared by every operational function here: the controls are copied to dsFlds, evDateTime is
    ''' stamped, the request XML is built from ColnEntVar and dsFlds, the call is made, the reply is
    ''' parsed back, and then FnExecuteTask runs.
    ''' </summary>
    Function FnSaveValues()
        ' Two slots: index 0 holds the status string returned to the caller and index 1 holds the
        ' reply XML; the call below replaces the whole array.
        Dim retarray(1) As String
        Try

            ' This must run first, or the request XML would carry the values from the previous
            ' postback instead of what the user typed.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            retarray = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The reply is parsed back into the same ColnEntVar and dsFlds, so a later
            ' FnRetriveFromDs shows the values the server returned rather than the ones sent.
            objXmlMsg.FuncGetXMLString(retarray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = retarray(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This is the same sequence as FnSaveValues but goes through objOMan.FnFetchFrmDB, so the
    ''' fetched record ends up in dsFlds and is not yet on the controls.
    ''' </summary>
    Function FnRetValues() As String
        Dim retarray(1) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            retarray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retarray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = retarray(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The body matches FnRetValues line for line, including the FnFetchFrmDB call, so this code
    ''' makes no distinction of its own between this fetch and a plain one.
    ''' </summary>
    Function FnGetUnauthorised() As String
        Dim retarray(1) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            retarray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retarray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = retarray(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The body is again identical to FnRetValues; only the returned name differs.
    ''' </summary>
    Function FnGetHistoryValues() As String
        Dim retarray(1) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            retarray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retarray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = retarray(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This uses the same fetch path as FnRetValues, with no extra parameters.
    ''' </summary>
    Function FnGetDraftValues() As String
        Dim retarray(1) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            retarray = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retarray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = retarray(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This is the same sequence through objOMan.FnDeleteFrmDB; the reply is still parsed into
    ''' dsFlds, so the controls can be refreshed afterwards.
    ''' </summary>
    Function FnDeleteValues() As String
        Dim retarray(1) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            retarray = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retarray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = retarray(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "********************* Datasetones **********************"

    ''' <summary>
    ''' Replaces dsFlds with a new DataSet named DETAIL that holds three tables, each with exactly
    ''' one row. Each row is added before its columns, and ADO.NET gives existing rows DBNull for
    ''' columns added later, which is why FnRetriveFromDs passes every value through FnChkDBNull.
    ''' </summary>
    Function FnInitDataset()
        Try
            Dim objColl As DataColumnCollection
            Dim objItem As Type
            Dim objrow As DataRow

            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"

            ' This table holds the form fields and the grid state. Every column is a string except
            ' the grid record count.
            dsFlds.Tables.Add("SAM_tDSAgentMst")
            objrow = dsFlds.Tables("SAM_tDSAgentMst").NewRow
            dsFlds.Tables("SAM_tDSAgentMst").Rows.Add(objrow)
            objColl = dsFlds.Tables("SAM_tDSAgentMst").Columns
            With objColl
                .Add("BrID", System.Type.GetType("System.String"))
                .Add("AssetID", System.Type.GetType("System.String"))
                .Add("AssetName", System.Type.GetType("System.String"))
                .Add("OCP", System.Type.GetType("System.String"))
                .Add("DOFPUR", System.Type.GetType("System.String"))
                .Add("VGN", System.Type.GetType("System.String"))
                .Add("Chasisno", System.Type.GetType("System.String"))
                .Add("Engineno", System.Type.GetType("System.String"))
                .Add("Insur", System.Type.GetType("System.String"))
                .Add("Insurfrom", System.Type.GetType("System.String"))
                .Add("Insurto", System.Type.GetType("System.String"))
                .Add("DOFREN", System.Type.GetType("System.String"))
                .Add("TrBrID", System.Type.GetType("System.String"))
                .Add("DOFTR", System.Type.GetType("System.String"))
                .Add("DSADet_GrdXml", System.Type.GetType("System.String"))
                .Add("DSADet_TotXml", System.Type.GetType("System.String"))
                .Add("DSADet_DelRows", System.Type.GetType("System.String"))
                ' This is an Int32 column, so FnRetriveFromDs reads it with type name "Int32" and
                ' assigns an Integer to GetRecCnt.
                .Add("DSADet_GridRecCnt", System.Type.GetType("System.Int32"))
                .Add("Typeofvec", System.Type.GetType("System.String"))
            End With

            ' This table carries the four hidden-field values across the round trip.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            objrow = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(objrow)
            objColl = dsFlds.Tables("TBLCONTROLDEF").Columns
            With objColl
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With

            ' These are per-control columns (id, enable, visible, read-only, row hide, clear,
            ' focus); they are passed as part of dsFlds to ProcClearOMTaskDS and FnGetOMTaskGroup.
            dsFlds.Tables.Add("TBLOMTASK")
            objrow = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(objrow)
            objColl = dsFlds.Tables("TBLOMTASK").Columns
            With objColl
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
    ''' Copies the control values into row 0 of each table. It looks the tables up by name, so
    ''' FnInitDataset (or a parsed reply with the same tables) must have built dsFlds first. A
    ''' missing row is recreated, and any rows after row 0 are ignored.
    ''' </summary>
    Function FnAssignToDataset()
        Try
            Dim objrow As DataRow
            If (dsFlds.Tables("SAM_tDSAgentMst").Rows.Count <= 0) Then
                objrow = dsFlds.Tables("SAM_tDSAgentMst").NewRow
                dsFlds.Tables("SAM_tDSAgentMst").Rows.Add(objrow)
            End If
            With dsFlds.Tables("SAM_tDSAgentMst").Rows(0)
                .Item("BrID") = CType(TXTBrID, TextBox).Text.ToString
                .Item("AssetID") = CType(TXTAssetID, TextBox).Text.ToString
                .Item("AssetName") = CType(TXTAssetname, TextBox).Text.ToString
                .Item("OCP") = CType(TXTOCP, TextBox).Text.ToString
                .Item("DOFPUR") = CType(TXTDOFPUR, TextBox).Text.ToString
                .Item("VGN") = CType(TXTVehireg, TextBox).Text.ToString
                .Item("Chasisno") = CType(TXTChasis, TextBox).Text.ToString
                .Item("Engineno") = CType(TXTEngine, TextBox).Text.ToString
                .Item("Insur") = CType(TXTNameofinscom, TextBox).Text.ToString
                .Item("Insurfrom") = TTDInsurfrom.Text.ToString
                .Item("Insurto") = TTDInsurto.Text.ToString
                .Item("DOFREN") = TTDDOFREN.Text.ToString
                .Item("TrBrID") = CType(TXTTrBrID, TextBox).Text.ToString
                .Item("DOFTR") = TTDDOFTR.Text.ToString
                ' The grid's XML, totals XML, deleted rows and record count are stored as plain
                ' columns, so the whole grid travels inside the single row.
                .Item("DSADet_GrdXml") = GRDDSADet1.GetGridXml
                .Item("DSADet_TotXml") = GRDDSADet1.GetTotXml
                .Item("DSADet_DelRows") = GRDDSADet1.GetDelRows
                .Item("DSADet_GridRecCnt") = GRDDSADet1.GetRecCnt
                .Item("Typeofvec") = CBOTypeofvechi.SelectedItem.Value.ToString
            End With

            If (dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0) Then
                objrow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(objrow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HDNDynTlBrChange.Value.ToString
                .Item("DisableAll") = HDNDisableAll.Value.ToString
            End With

            If (dsFlds.Tables("TBLOMTASK").Rows.Count <= 0) Then
                objrow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(objrow)
            End If
            ' The TBLOMTASK row is guaranteed to exist before dsFlds is handed to
            ' ProcClearOMTaskDS.
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Mirrors FnAssignToDataset in the other direction. First the status labels are filled from
    ''' the record's status columns, then row 0 of each table is written back onto the matching
    ''' controls and grid.
    ''' </summary>
    Function FnRetriveFromDs()
        Try
            'Retrive Action Tag and Status
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            Dim objrow As DataRow
            If (dsFlds.Tables("SAM_tDSAgentMst").Rows.Count <= 0) Then
                objrow = dsFlds.Tables("SAM_tDSAgentMst").NewRow
                dsFlds.Tables("SAM_tDSAgentMst").Rows.Add(objrow)
            End If
            With dsFlds.Tables("SAM_tDSAgentMst").Rows(0)
                CType(TXTBrID, TextBox).Text = CType(FnChkDBNull(.Item("BrID"), "String"), String)
                CType(TXTAssetID, TextBox).Text = CType(FnChkDBNull(.Item("AssetID"), "String"), String)
                CType(TXTAssetname, TextBox).Text = CType(FnChkDBNull(.Item("AssetName"), "String"), String)
                CType(TXTOCP, TextBox).Text = CType(FnChkDBNull(.Item("OCP"), "String"), String)
                CType(TXTDOFPUR, TextBox).Text = CType(FnChkDBNull(.Item("DOFPUR"), "String"), String)
                CType(TXTVehireg, TextBox).Text = CType(FnChkDBNull(.Item("VGN"), "String"), String)
                CType(TXTChasis, TextBox).Text = CType(FnChkDBNull(.Item("Chasisno"), "String"), String)
                CType(TXTEngine, TextBox).Text = CType(FnChkDBNull(.Item("Engineno"), "String"), String)
                ' The selection is cleared first so that only the stored value ends up selected.
                ' FindByValue returns Nothing when the stored value is not among the items (for
                ' example a DBNull value turned into an empty string with no matching item), and
                ' setting Selected on it then raises an exception, which is rethrown.
                CBOTypeofvechi.ClearSelection()
                CBOTypeofvechi.Items.FindByValue(CType(FnChkDBNull(.Item("Typeofvec"), "String"), String)).Selected = True
                CType(TXTNameofinscom, TextBox).Text = CType(FnChkDBNull(.Item("Insur"), "String"), String)
                TTDInsurfrom.Text = CType(FnChkDBNull(.Item("Insurfrom"), "String"), String)
                TTDInsurto.Text = CType(FnChkDBNull(.Item("Insurto"), "String"), String)
                TTDDOFREN.Text = CType(FnChkDBNull(.Item("DOFREN"), "String"), String)
                CType(TXTTrBrID, TextBox).Text = CType(FnChkDBNull(.Item("TrBrID"), "String"), String)
                TTDDOFTR.Text = CType(FnChkDBNull(.Item("DOFTR"), "String"), String)
                ' The grid gets back the same four pieces of state that FnAssignToDataset stored,
                ' with DBNull turned into defaults by FnChkDBNull.
                GRDDSADet1.GetGridXml = CType(FnChkDBNull(.Item("DSADet_GrdXml"), "String"), String)
                GRDDSADet1.GetTotXml = CType(FnChkDBNull(.Item("DSADet_TotXml"), "String"), String)
                GRDDSADet1.GetDelRows = CType(FnChkDBNull(.Item("DSADet_DelRows"), "String"), String)
                GRDDSADet1.GetRecCnt = CType(FnChkDBNull(.Item("DSADet_GridRecCnt"), "Int32"), Integer)
            End With

            If (dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0) Then
                objrow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(objrow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = CType(FnChkDBNull(.Item("HDU_PK_ID"), "String"), String)
                HDN_URL.Value = CType(FnChkDBNull(.Item("URL"), "String"), String)
                HDNDynTlBrChange.Value = CType(FnChkDBNull(.Item("DynTlBrChange"), "String"), String)
                HDNDisableAll.Value = CType(FnChkDBNull(.Item("DisableAll"), "String"), String)
            End With

            If (dsFlds.Tables("TBLOMTASK").Rows.Count <= 0) Then
                objrow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(objrow)
            End If
            ' A TBLOMTASK row is ensured before dsFlds is passed to FnGetOMTaskGroup.
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "********************* Clear,Enable,Focus Controls functions **********************"

    Function FnClearParentFrmCtls()
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks the non-key fields, the four hidden fields, the drop-down selection and the grid.
    ''' TXTBrID and TXTAssetID are left as they are, so a record's key survives a clear.
    ''' </summary>
    Function FnClearCtls()
        Try

            'Clear All Controls on the Form.
            CType(TXTAssetname, TextBox).Text = ""
            CType(TXTOCP, TextBox).Text = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HDNDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
            CType(TXTDOFPUR, TextBox).Text = ""
            CType(TXTVehireg, TextBox).Text = ""
            CType(TXTChasis, TextBox).Text = ""
            CType(TXTEngine, TextBox).Text = ""
            CType(TXTNameofinscom, TextBox).Text = ""
            TTDInsurfrom.Text = ""
            TTDInsurto.Text = ""
            TTDDOFREN.Text = ""
            CType(TXTTrBrID, TextBox).Text = ""
            TTDDOFTR.Text = ""
            ' This only deselects the drop-down; its items stay loaded, so FnRetriveFromDs can
            ' select a value again later.
            CBOTypeofvechi.ClearSelection()

            ' The grid is cleared through its own method, so its XML, totals and deleted-row state
            ' are reset together.
            GRDDSADet1.ClearGrid()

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
    ''' Blanks TXTAssetID and the date and detail fields that FnClearCtls also clears. It leaves
    ''' TXTBrID, TXTAssetname, TXTOCP, the hidden fields, the drop-down and the grid untouched, so
    ''' neither clear method empties TXTBrID.
    ''' </summary>
    Function FnClearKeyCtls()
        Try

            'clear All Key Controls on the Form.
            CType(TXTAssetID, TextBox).Text = ""
            CType(TXTDOFPUR, TextBox).Text = ""
            CType(TXTVehireg, TextBox).Text = ""
            CType(TXTChasis, TextBox).Text = ""
            CType(TXTEngine, TextBox).Text = ""
            CType(TXTNameofinscom, TextBox).Text = ""
            TTDInsurfrom.Text = ""
            TTDInsurto.Text = ""
            TTDDOFREN.Text = ""
            TTDDOFTR.Text = ""
            CType(TXTTrBrID, TextBox).Text = ""

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Both branches do the same thing, so IsChildPage does not change the result. Focus goes to
    ''' TXTAssetname only when it is enabled, for example after FnEnableCtls(True).
    ''' </summary>
    Function FnFocusToFirstCtl()
        Dim fstctrl As Boolean
        Try
            If IsChildPage Then
                fstctrl = CType(TXTAssetname, TextBox).Enabled
                If fstctrl = True Then SetFocus("TXTAssetname")
            Else
                fstctrl = CType(TXTAssetname, TextBox).Enabled
                If fstctrl = True Then SetFocus("TXTAssetname")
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
    ''' Toggles the grid and every non-key editor together. The key text boxes are handled
    ''' separately by FnEnableKeyCtls and the finder button by FnEnableSubKeyCtls, so a page can
    ''' lock the key while leaving the other fields editable.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try

            'Enable / Disable All Controls on the Form.
            Me.GRDDSADet1.Enabled = Enabled

            CType(TXTAssetname, TextBox).Enabled = Enabled
            CType(TXTOCP, TextBox).Enabled = Enabled
            CType(TXTDOFPUR, TextBox).Enabled = Enabled
            CType(TXTVehireg, TextBox).Enabled = Enabled
            CType(TXTChasis, TextBox).Enabled = Enabled
            CType(TXTEngine, TextBox).Enabled = Enabled
            CType(TXTNameofinscom, TextBox).Enabled = Enabled
            TTDInsurfrom.Enabled = Enabled
            TTDInsurto.Enabled = Enabled
            TTDDOFREN.Enabled = Enabled
            CType(TXTTrBrID, TextBox).Enabled = Enabled
            TTDDOFTR.Enabled = Enabled
            CBOTypeofvechi.Enabled = Enabled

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
    ''' Only TXTBrID and TXTAssetID count as key editors; TXTTrBrID is toggled with the non-key
    ''' fields in FnEnableCtls.
    ''' </summary>
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try

            CType(TXTBrID, TextBox).Enabled = Enabled
            CType(TXTAssetID, TextBox).Enabled = Enabled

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
    ''' Toggles the finder control next to TXTBrID. Because it is an HTML control, Disabled takes
    ''' the inverse of Enabled, and its class is swapped between "find" and "finddisabled" so that
    ''' its look matches its state.
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try

            TTFTXTBrID.Disabled = Not Enabled
            ' The old class is removed before the new one is added, so only one of the two class
            ' values remains.
            TTFTXTBrID.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTBrID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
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
#End Region


#Region "********Assign to XML ,Dataset and Add Function for grid call by datagrid control********"

    ''' <summary>
    ''' Only SetXml = True has an effect: the value of column CtlName in row 0 of TableName is
    ''' copied into Hdnxml, and with False nothing changes. CStr on a DBNull value raises an
    ''' exception, so the column must hold a value when this is called.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try

            'CtlName is define to get value from TBLADDDETAIL table of DataSet. TableName is define for which table of
            'dataset it is called. And SetXml is a flag used to set XML value for add detail table of schema.
            If SetXml = True Then Hdnxml.Value = CStr(Me.dsFlds.Tables(TableName).Rows(0).Item(CtlName))
        Catch
            Throw
        End Try
    End Function
#End Region

#End Region


End Class
