' Keeps the refinance-claim page's controls in step with a four-table DataSet, dsFlds, and runs
' server round trips through that DataSet. FnInitDataset builds the tables with one row each.
' FnAssignToDataset copies control values into row 0 of each table, and FnRetriveFromDs copies
' them back, so each value lives in a single row. FnExecuteValues, FnPrintValues,
' FnUIEventRtnFuncs and FnPageInitFuncs serialize dsFlds through objXmlMsg, pass it to objOMan,
' load the returned XML back into dsFlds and then call FnExecuteTask. The enable and clear helpers
' switch the page between key-entry and detail-entry states.
Imports System
Imports System.Data
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Web.UI.WebControls
Partial Public Class UL_RefinanceClosure
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

#End Region

    ''' <summary>
    ''' Builds dsFlds as a DataSet named DETAIL holding four tables, each given exactly one row; the
    ''' other methods here read and write only Rows(0). Every column is a string, so dates and
    ''' amounts travel as the text typed into the controls. Each row is added before its columns are
    ''' defined, so those fields start as DBNull.
    ''' </summary>
    Public Function FnInitDataset()
        Try
            Dim dtrowTTMain As DataRow
            Dim dtcolTTMain As DataColumnCollection
            ' dsFlds is replaced rather than cleared, so any tables and rows from an earlier call
            ' are dropped.
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("SAM_tClaim")
            dtrowTTMain = dsFlds.Tables("SAM_tClaim").NewRow()
            dsFlds.Tables("SAM_tClaim").Rows.Add(dtrowTTMain)
            dtcolTTMain = dsFlds.Tables("SAM_tClaim").Columns
            With dtcolTTMain
                ' Each D-prefixed column pairs with the control of the same D-prefixed name in the
                ' assign and retrieve methods.
                .Add("DRefiId", Type.GetType("System.String"))
                .Add("RefiId", Type.GetType("System.String"))
                .Add("RefiAc", Type.GetType("System.String"))
                .Add("DRefiAc", Type.GetType("System.String"))
                .Add("ClaimNo", Type.GetType("System.String"))
                .Add("DClaimNo", Type.GetType("System.String"))
                .Add("ClaimAmt", Type.GetType("System.String"))
                .Add("TTNTotAmt", Type.GetType("System.String"))
                .Add("EligiId", Type.GetType("System.String"))
                .Add("AsonDate", Type.GetType("System.String"))
            End With
            ' TBLCONTROL and TBLCONTROLDEF carry hidden-field values, so those values go through
            ' the same XML round trip as the visible fields.
            dsFlds.Tables.Add("TBLCONTROL")
            dtrowTTMain = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(dtrowTTMain)
            dtcolTTMain = dsFlds.Tables("TBLCONTROL").Columns
            With dtcolTTMain
                .Add("OprBrID", Type.GetType("System.String"))
                .Add("datagrid_claim", Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("TBLCONTROLDEF")
            dtrowTTMain = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dtrowTTMain)
            dtcolTTMain = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dtcolTTMain
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
            End With
            ' TBLOMTASK has one column per control property and is not mapped to controls here;
            ' the whole DataSet is passed to ProcClearOMTaskDS and FnGetOMTaskGroup instead.
            dsFlds.Tables.Add("TBLOMTASK")
            dtrowTTMain = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(dtrowTTMain)
            dtcolTTMain = dsFlds.Tables("TBLOMTASK").Columns
            With dtcolTTMain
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
    ''' <summary>
    ''' Copies page control values into row 0 of each table before dsFlds is serialized; every
    ''' round-trip method except FnPageInitFuncs calls it first. A row is added to any table that
    ''' has none, so this also works on a DataSet whose table came back empty from the server.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            Dim intRow As Integer
            Dim dtrowTTMain, dtrowTTCheck, dtrowTextBox, dtrowCODES, dtrowCntrl, dtrowCntrlDef As DataRow

            If dsFlds.Tables("SAM_tClaim").Rows.Count <= 0 Then
                dtrowTTMain = dsFlds.Tables("SAM_tClaim").NewRow()
                dsFlds.Tables("SAM_tClaim").Rows.Add(dtrowTTMain)
            End If
            dtrowTTMain = dsFlds.Tables("SAM_tClaim").Rows(0)
            With Me
                dtrowTTMain("DRefiId") = DTXTRefiId.Text.ToString()
                dtrowTTMain("RefiId") = TXTRefiId.Text.ToString()
                dtrowTTMain("RefiAc") = TXTRefiAc.Text.ToString()
                dtrowTTMain("DRefiAc") = DTXTRefiAc.Text.ToString()
                dtrowTTMain("DClaimNo") = DTXTClaimNo.Text.ToString()
                dtrowTTMain("ClaimNo") = TXTClaimNo.Text.ToString()
                dtrowTTMain("ClaimAmt") = TXTClaimAmt.Text.ToString()
                dtrowTTMain("TTNTotAmt") = TTNTotAmt.Text.ToString()
                dtrowTTMain("EligiId") = TXTEligiId.Text.ToString()
                dtrowTTMain("AsonDate") = TTDAsonDate.Text.ToString()


            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dtrowCntrl = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(dtrowCntrl)
            End If
            dtrowCntrl = dsFlds.Tables("TBLCONTROL").Rows(0)
            With Me
                dtrowCntrl("OprBrID") = HDNOprBrID.Value.ToString()
                ' datagrid_claim takes the btnHidden value, but FnRetriveFromDs does not copy it
                ' back, so this column flows only from the page to the dataset.
                dtrowCntrl("datagrid_claim") = btnHidden.Value.ToString()
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dtrowCntrlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dtrowCntrlDef)
            End If
            dtrowCntrlDef = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            With Me
                dtrowCntrlDef("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString()
                dtrowCntrlDef("URL") = HDN_URL.Value.ToString()
                dtrowCntrlDef("DynTlBrChange") = HdnDynTlBrChange.Value.ToString()
            End With
            ' Only a row is ensured for TBLOMTASK; no control values are written into it before
            ' ProcClearOMTaskDS receives the whole DataSet.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dtrowCntrl = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(dtrowCntrl)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reverse of FnAssignToDataset, used after a response has been loaded into dsFlds: the status
    ''' spans come from FnRtnColValue, then each control is set from row 0 through FnChkDBNull with
    ''' the "String" type name, because fields of a newly added row hold DBNull rather than text.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try
            Dim intTableCount As Integer
            Dim strMessage As String
            Dim dtrowScrData, dtrowConfParam, dtrowTTMain, dtrowTTCheck, dtrowTextBox, dtrowCODES, dtrowCntrl, dtrowCntrlDef As DataRow
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            ' A missing row is added rather than left to fail, so an empty table gives DBNull
            ' field reads instead of an index error on Rows(0).
            If dsFlds.Tables("SAM_tClaim").Rows.Count <= 0 Then
                dtrowTTMain = dsFlds.Tables("SAM_tClaim").NewRow()
                dsFlds.Tables("SAM_tClaim").Rows.Add(dtrowTTMain)
            End If
            dtrowTTMain = dsFlds.Tables("SAM_tClaim").Rows(0)
            With Me
                DTXTRefiId.Text = FnChkDBNull(dtrowTTMain("DRefiId"), "String")
                TXTRefiId.Text = FnChkDBNull(dtrowTTMain("RefiId"), "String")
                TXTRefiAc.Text = FnChkDBNull(dtrowTTMain("RefiAc"), "String")
                DTXTRefiAc.Text = FnChkDBNull(dtrowTTMain("DRefiAc"), "String")
                TXTClaimNo.Text = FnChkDBNull(dtrowTTMain("ClaimNo"), "String")
                DTXTClaimNo.Text = FnChkDBNull(dtrowTTMain("DClaimNo"), "String")
                TXTClaimAmt.Text = FnChkDBNull(dtrowTTMain("ClaimAmt"), "String")
                TTNTotAmt.Text = FnChkDBNull(dtrowTTMain("TTNTotAmt"), "String")
                TXTEligiId.Text = FnChkDBNull(dtrowTTMain("EligiId"), "String")
                TTDAsonDate.Text = FnChkDBNull(dtrowTTMain("AsonDate"), "String")

            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dtrowCntrl = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(dtrowCntrl)
            End If
            dtrowCntrl = dsFlds.Tables("TBLCONTROL").Rows(0)
            With Me
                HDNOprBrID.Value = FnChkDBNull(dtrowCntrl("OprBrID"), "String")

            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dtrowCntrlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dtrowCntrlDef)
            End If
            dtrowCntrlDef = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            With Me
                HDN_HDU_PK_ID.Value = FnChkDBNull(dtrowCntrlDef("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(dtrowCntrlDef("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(dtrowCntrlDef("DynTlBrChange"), "String")
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dtrowCntrl = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(dtrowCntrl)
            End If
            ' dsFlds, now certain to have a TBLOMTASK row, is handed to FnGetOMTaskGroup after all
            ' controls are filled.
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function
    Public Function FnClearParentFrmCtls()
        Try

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Ctrl is late bound, so any object with a settable Checked property works, and one without it
    ''' fails at run time. Only the exact string "Y" checks it; "y", "Yes" or Nothing all leave it
    ''' unchecked.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Clears only the three hidden fields that map to TBLCONTROLDEF; the claim text boxes are
    ''' cleared by FnClearKeyCtls.
    ''' </summary>
    Public Function FnClearCtls()
        Try
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
        Catch
            Throw
        End Try
    End Function
    Public Function FnClearParentFrmKeyCtls()
        Try

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Empties every claim text box and both grids. Each grid is bound to Nothing and then has its
    ''' Columns cleared, so it keeps no rows and no column definitions, and a later bind starts from
    ''' an empty grid. gridclaim is also hidden.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try
            DTXTRefiId.Text = ""
            TXTRefiId.Text = ""
            DTXTRefiAc.Text = ""
            DTXTClaimNo.Text = ""
            TXTRefiAc.Text = ""
            TXTClaimNo.Text = ""
            TXTClaimAmt.Text = ""
            TTNTotAmt.Text = ""
            TXTEligiId.Text = ""
            TTDAsonDate.Text = ""
            TTNTotAmt.Text = ""

            gridclaim.Visible = False
            gridclaim.DataSource = Nothing
            gridclaim.Visible = False
            gridclaim.DataSource = Nothing
            gridclaim.DataSource = ""
            gridclaim.DataSource = Nothing
            gridclaim.DataBind()
            gridclaim.Columns.Clear()
            gridclaimDet.DataSource = Nothing
            gridclaimDet.DataSource = ""
            gridclaimDet.DataSource = Nothing
            gridclaimDet.DataBind()
            gridclaimDet.Columns.Clear()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Focus goes to TXTRefiId, the first of the seven text boxes that FnEnableCtls toggles.
    ''' </summary>
    Public Function FnFocusToFirstCtl()
        Try
            SetFocus("TXTRefiId")
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try


        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Sets Enabled on the seven editable claim text boxes; the D-prefixed boxes and hidden fields
    ''' are not changed here.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            TXTRefiId.Enabled = Enabled
            TXTRefiAc.Enabled = Enabled
            TXTClaimNo.Enabled = Enabled
            TXTClaimAmt.Enabled = Enabled
            TTNTotAmt.Enabled = Enabled
            TXTEligiId.Enabled = Enabled
            TTDAsonDate.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Toggles the same seven text boxes as FnEnableCtls, so when both are called, whichever runs
    ''' last decides their final state.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTRefiId.Enabled = Enabled
            TXTRefiAc.Enabled = Enabled
            TXTClaimNo.Enabled = Enabled
            TXTClaimAmt.Enabled = Enabled
            TTNTotAmt.Enabled = Enabled
            TXTEligiId.Enabled = Enabled
            TTDAsonDate.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The TTF controls expose Disabled, the inverse of Enabled, so Not Enabled is assigned. Class
    ''' is removed before it is added, so each control keeps one class value: "find" when active and
    ''' "finddisabled" otherwise, which keeps the look in line with the disabled state.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTRefiId.Disabled = Not Enabled
            TTFTXTRefiAc.Disabled = Not Enabled
            TTFTXTClaimNo.Disabled = Not Enabled

            TTFTXTRefiId.Attributes.Remove("Class")
            TTFTXTRefiAc.Attributes.Remove("Class")
            TTFTXTClaimNo.Attributes.Remove("Class")

            If Enabled Then
                TTFTXTRefiId.Attributes.Add("Class", "find")
                TTFTXTRefiAc.Attributes.Add("Class", "find")
                TTFTXTClaimNo.Attributes.Add("Class", "find")
            Else
                TTFTXTRefiId.Attributes.Add("Class", "finddisabled")
                TTFTXTRefiAc.Attributes.Add("Class", "finddisabled")
                TTFTXTClaimNo.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' When SetXml is True, copies the CtlName column of row 0 of TableName into Hdnxml; when it is
    ''' False, nothing happens. The table needs a row and the column must exist, or the indexer
    ''' throws and the Catch rethrows the error.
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
    ''' <summary>
    ''' Blanks the values in row 0 of each table instead of removing rows, so later Rows(0) lookups
    ''' still find a row with empty strings rather than DBNull.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            Dim intRow As Integer
            Dim dtrowTTMain, dtrowTTCheck, dtrowTextBox, dtrowCODES, dtrowCntrl, dtrowCntrlDef As DataRow

            If dsFlds.Tables("SAM_tClaim").Rows.Count <= 0 Then
                dtrowTTMain = dsFlds.Tables("SAM_tClaim").NewRow()
                dsFlds.Tables("SAM_tClaim").Rows.Add(dtrowTTMain)
            End If
            dtrowTTMain = dsFlds.Tables("SAM_tClaim").Rows(0)
            With Me
                dtrowTTMain("DRefiId") = ""
                dtrowTTMain("RefiId") = ""
                dtrowTTMain("RefiAc") = ""
                dtrowTTMain("DRefiAc") = ""
                dtrowTTMain("ClaimNo") = ""
                dtrowTTMain("DClaimNo") = ""
                dtrowTTMain("ClaimAmt") = ""
                dtrowTTMain("TTNTotAmt") = ""
                dtrowTTMain("EligiId") = ""
                dtrowTTMain("AsonDate") = ""

            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dtrowCntrl = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(dtrowCntrl)
            End If
            dtrowCntrl = dsFlds.Tables("TBLCONTROL").Rows(0)
            With Me
                dtrowCntrl("OprBrID") = ""
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dtrowCntrlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dtrowCntrlDef)
            End If
            dtrowCntrlDef = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            With Me
                dtrowCntrlDef("HDU_PK_ID") = ""
                dtrowCntrlDef("URL") = ""
                dtrowCntrlDef("DynTlBrChange") = ""
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dtrowCntrl = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(dtrowCntrl)
            End If
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Switches the page between entering key fields and editing detail fields. ShwNonKeyflds True
    ''' enables the detail groups and disables the key groups; False does the reverse. On a child
    ''' page every parent-form group is disabled whatever the flag. With IsSetFocus, focus then
    ''' moves to the first control of the side just enabled.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            If IsChildPage Then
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
            ' FnEnableKeyCtls runs after FnEnableCtls on the same seven text boxes, so its value,
            ' Not ShwNonKeyflds, is the one that remains on them.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not (ShwNonKeyflds))
            FnEnableSubKeyCtls(Not (ShwNonKeyflds))
            If IsSetFocus Then
                If ShwNonKeyflds Then FnFocusToFirstCtl() Else FnFocusToFirstKCtl()
            End If

        Catch
            Throw
        End Try
    End Function
    Public Function FnFocusToFirstKCtl()
        Try

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Server round trip: control values are copied into dsFlds, evDateTime is stamped in
    ''' DateFormat, and dsFlds is serialized with ColnEntVar and sent to objOMan.FnSetToDB. The
    ''' reply is a two-element array: element 0 is returned to the caller, and element 1 is XML read
    ''' back into dsFlds against StrDetXmlSchema. FnExecuteTask then acts on whatever evTaskName the
    ''' reply set.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat))
            ' aryTmp(1) declares indexes 0 and 1; the next assignment replaces it with the array
            ' the call returns.
            Dim aryTmp(1) As String
            aryTmp = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(aryTmp(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = aryTmp(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Follows the same sequence as FnExecuteValues, including the FnSetToDB call; only the name of
    ''' the returned value differs.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat))
            Dim aryTmp(1) As String
            aryTmp = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(aryTmp(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = aryTmp(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Works like FnExecuteValues, but goes through FnCallFrmUIEvent, which is also told which
    ''' control raised which event, and the result is typed String.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat))
            Dim aryTmp(1) As String
            aryTmp = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(aryTmp(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = aryTmp(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Unlike the other round trips, this does not call FnAssignToDataset first, so dsFlds is sent
    ''' as it stands, with only evDateTime updated.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat))
            Dim aryTmp(1) As String
            aryTmp = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(aryTmp(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = aryTmp(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Splits a "|"-separated list of task names. With a function name it returns one JavaScript
    ''' call per task: for "A|B" and "FnExecuteTasks" the result is
    ''' FnExecuteTasks('A');FnExecuteTasks('B');. With an empty name it calls FnExeCuteServerTasks
    ''' once per task instead and returns Nothing. A list without "|" gives one task, and an empty
    ''' list gives one empty task name.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim strTaskName() As String
            Dim intLoop, intLength As Integer
            strTaskName = Split(Value, "|")
            intLength = strTaskName.Length - 1
            For intLoop = 0 To intLength
                If FnName <> "" Then
                    ' The return variable starts as Nothing, which concatenates as an empty
                    ' string, so the first task needs no special case.
                    FnSplitTaskGrp = FnSplitTaskGrp & _
                    FnName & "('" & strTaskName(intLoop) & "');"
                Else
                    FnExeCuteServerTasks(strTaskName(intLoop))
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Copies evTaskName from the returned data into ViewState. When that value is not empty, the
    ''' same task list runs twice, first as a client script block and then as server tasks, and
    ''' AsgnEntColintoStorage is called afterward.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' An unset value is Nothing, which compares equal to "" in Visual Basic, so a missing
            ' task name also skips the whole block.
            If ViewState("ScrTaskName") <> "" Then
                '---- Page Execute Task Fns
                Dim strScript As String
                strScript = "<SCRIPT language='javascript'>" & _
                    FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & _
                    "</SCRIPT>"
                ' RegisterStartupScript keeps only the first script registered under a key, so the
                ' separate key for the IsFromPB path keeps it from colliding with an ExecuteTask
                ' block in the same request.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", strScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strScript)
                End If
                ' The server tasks run now, during this request, while the registered script is
                ' only sent with the response and runs later in the browser.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function
End Class
