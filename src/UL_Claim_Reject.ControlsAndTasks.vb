' Code-behind for a web form page that keeps the form's values in a shared DataSet, dsFlds, and
' exchanges that DataSet as XML with objOMan for saving, printing, UI events and page start-up.
' FnInitDataset builds four single-row tables. FnAssignToDataset copies controls into them before
' each server call. FnRetriveFromDs copies them back into controls. FnClearDataset and the FnClear
' methods blank one side or the other. After each reply, FnExecuteTask reads the returned task
' names, emits them as browser script and also runs them on the server. FnInitDataset must have
' built dsFlds before any of the others run, because they all look up its tables by name.
#Region "Imports"
Imports System.Data
Imports System.Data.SqlClient
Imports System.Convert
Imports Microsoft.VisualBasic
Imports WELNONOFRW.FRW.TTXMLMessage
#End Region ' End of Imports

Partial Public Class UL_Claim_Reject
    Inherits System.Web.UI.Page

#Region "Global Declarations "

#End Region
#Region "Code Behind Functions "
    ''' <summary>
    ''' Builds dsFlds from scratch as a DataSet named DETAIL with four tables, each holding exactly
    ''' one row. Every column is a string so control text can be stored without conversion. The
    ''' table and column names here must match the literal names used by the assign, retrieve and
    ''' clear methods below. A misspelling in any of them makes the DataTableCollection or DataRow
    ''' indexer fail at runtime.
    ''' </summary>
    Public Function FnInitDataset()
        Try
            Dim dRow As DataRow
            Dim dCol As DataColumnCollection
            dsFlds = New DataSet()
            dsFlds.DataSetName = "DETAIL"
            dsFlds.Tables.Add("SAM_tClaim")
            ' The row is added before the columns exist, so ADO.NET fills each new column in that
            ' row with DBNull. This is why the retrieve step passes every cell through
            ' FnChkDBNull.
            dRow = dsFlds.Tables("SAM_tClaim").NewRow
            dsFlds.Tables("SAM_tClaim").Rows.Add(dRow)
            dCol = dsFlds.Tables("SAM_tClaim").Columns
            With dCol
                .Add("DRefiId", System.Type.GetType("System.String"))
                .Add("RefiId", System.Type.GetType("System.String"))
                .Add("RefiAc", System.Type.GetType("System.String"))
                .Add("DRefiAc", System.Type.GetType("System.String"))
                .Add("ClaimNo", System.Type.GetType("System.String"))
                .Add("DClaimNo", System.Type.GetType("System.String"))
                .Add("ClaimAmt", System.Type.GetType("System.String"))
                .Add("TTNTotAmt", System.Type.GetType("System.String"))
                .Add("EligiId", System.Type.GetType("System.String"))
                .Add("AsonDate", System.Type.GetType("System.String"))
            End With
            ' TBLCONTROL carries page-level state; its gridclaimdet column is filled from the
            ' btnHidden field, not from the grid control of the same name.
            dsFlds.Tables.Add("TBLCONTROL")
            dRow = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(dRow)
            dCol = dsFlds.Tables("TBLCONTROL").Columns
            With dCol
                .Add("OprBrID", System.Type.GetType("System.String"))
                .Add("gridclaimdet", System.Type.GetType("System.String"))
            End With
            dsFlds.Tables.Add("TBLCONTROLDEF")
            dRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dRow)
            dCol = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dCol
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
            End With
            ' TBLOMTASK only gets its row and columns here; its contents are reset by
            ' ProcClearOMTaskDS and read by FnGetOMTaskGroup.
            dsFlds.Tables.Add("TBLOMTASK")
            dRow = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(dRow)
            dCol = dsFlds.Tables("TBLOMTASK").Columns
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
            ' A bare Throw rethrows the original exception with its stack trace intact; every
            ' method in this class uses this Catch pattern, so errors reach the caller unchanged.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Copies the current control values into row 0 of each table. This runs first in the save,
    ''' print and UI-event round trips, so the outgoing XML reflects what is on screen.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            Dim dRow As DataRow
            Dim aRow As DataRow
            Dim lformRow As DataRow
            Dim ltblcontrolRow As DataRow
            Dim ltblcontroldefRow As DataRow
            ' Rows(0) throws on an empty table, so a fresh row is added whenever a table has no
            ' rows, for example after a reply that returned none.
            If dsFlds.Tables("SAM_tClaim").Rows.Count <= 0 Then
                dRow = dsFlds.Tables("SAM_tClaim").NewRow
                dsFlds.Tables("SAM_tClaim").Rows.Add(dRow)
            End If
            lformRow = dsFlds.Tables("SAM_tClaim").Rows(0)
            With lformRow
                .Item("DRefiId") = DTXTRefiId.Text.ToString
                .Item("RefiId") = TXTRefiId.Text.ToString
                .Item("RefiAc") = TXTRefiAc.Text.ToString
                .Item("DRefiAc") = DTXTRefiAc.Text.ToString
                .Item("DClaimNo") = DTXTClaimNo.Text.ToString
                .Item("ClaimNo") = TXTClaimNo.Text.ToString
                .Item("ClaimAmt") = TXTClaimAmt.Text.ToString
                .Item("TTNTotAmt") = TTNTotAmt.Text.ToString
                .Item("EligiId") = TXTEligiId.Text.ToString
                .Item("AsonDate") = TTDAsonDate.Text.ToString
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                aRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(aRow)
            End If
            ltblcontrolRow = dsFlds.Tables("TBLCONTROL").Rows(0)
            With ltblcontrolRow
                .Item("OprBrID") = HDNOprBrID.Value.ToString
                ' Only this direction writes gridclaimdet; FnRetriveFromDs restores OprBrID but
                ' never copies gridclaimdet back to btnHidden.
                .Item("gridclaimdet") = btnHidden.Value.ToString
            End With
            'Declarations
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                ' lformRow is reused here for a different table, so after this line it no longer
                ' points at the SAM_tClaim row.
                lformRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(lformRow)
            End If
            ltblcontroldefRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            With ltblcontroldefRow
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                aRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(aRow)
            End If
            ' Unlike the other tables, TBLOMTASK is not filled from controls; ProcClearOMTaskDS
            ' resets whatever it holds before the dataset is sent.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reverse of FnAssignToDataset: it pushes row 0 of each table into the controls. A table
    ''' without rows is first given a blank row, so a reply that omits a table leaves its controls
    ''' set from DBNull cells via FnChkDBNull instead of throwing.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try
            Dim lRow As DataRow
            ' The four status labels come from FnRtnColValue, not from dsFlds, so they reflect the
            ' entity column storage rather than the form tables.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            If dsFlds.Tables("SAM_tClaim").Rows.Count <= 0 Then
                lRow = dsFlds.Tables("SAM_tClaim").NewRow
                dsFlds.Tables("SAM_tClaim").Rows.Add(lRow)
            End If
            With dsFlds.Tables("SAM_tClaim").Rows(0)
                DTXTRefiId.Text = FnChkDBNull(.Item("DRefiId"), "String")
                TXTRefiId.Text = FnChkDBNull(.Item("RefiId"), "String")
                TXTRefiAc.Text = FnChkDBNull(.Item("RefiAc"), "String")
                DTXTRefiAc.Text = FnChkDBNull(.Item("DRefiAc"), "String")
                TXTClaimNo.Text = FnChkDBNull(.Item("ClaimNo"), "String")
                DTXTClaimNo.Text = FnChkDBNull(.Item("DClaimNo"), "String")
                TXTClaimAmt.Text = FnChkDBNull(.Item("ClaimAmt"), "String")
                TTNTotAmt.Text = FnChkDBNull(.Item("TTNTotAmt"), "String")
                TXTEligiId.Text = FnChkDBNull(.Item("EligiId"), "String")
                TTDAsonDate.Text = FnChkDBNull(.Item("AsonDate"), "String")
            End With
            '---Grid 
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                lRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(lRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")

            End With
            ' ''Declarations
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                lRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(lRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                lRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(lRow)
            End If
            ' FnGetOMTaskGroup is called only after TBLOMTASK is guaranteed to have a row.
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
    ''' Sets a checkbox-like control through late binding. Only the exact string "Y" checks it; "y",
    ''' "N", "" and Nothing all uncheck it. A control without a Checked property fails at runtime,
    ''' not at compile time.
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
    ''' Clears only the three declaration hidden fields; the textboxes and grids are cleared
    ''' separately by FnClearKeyCtls.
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
    ''' Blanks every data textbox and empties both grids, but leaves dsFlds untouched. Call
    ''' FnClearDataset as well if the next round trip must not resend old values.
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
            '---- END OF BLOCK
            gridclaim.Visible = False
            ' Binding with no data source makes the grid render no rows. Clearing Columns
            ' afterwards also removes any declared columns, so the next bind starts without
            ' earlier column definitions.
            gridclaim.DataSource = Nothing
            gridclaim.DataSource = ""
            gridclaim.DataSource = Nothing
            gridclaim.DataBind()
            gridclaim.Columns.Clear()
            gridclaimdet.DataSource = Nothing
            gridclaimdet.DataSource = ""
            gridclaimdet.DataSource = Nothing
            gridclaimdet.DataBind()
            gridclaimdet.Columns.Clear()
        Catch
            Throw
        End Try
    End Function
    Public Function FnFocusToFirstCtl()
        Try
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
    ''' Sets Enabled on the same seven textboxes that FnEnableKeyCtls sets. The DTXT description
    ''' boxes are not touched by either method.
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
    ''' The find buttons are HTML controls, so they use Disabled, the inverse of Enabled. Their
    ''' class attribute is removed and then re-added as "find" or "finddisabled", so the rendered
    ''' class follows the current state.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTRefiId.Disabled = Not Enabled
            TTFTXTRefiAc.Disabled = Not Enabled
            TTFTXTClaimNo.Disabled = Not Enabled
            TTFTXTRefiId.Attributes.Remove("Class")
            TTFTXTRefiAc.Attributes.Remove("Class")
            TTFTXTClaimNo.Attributes.Remove("Class")
            If Enabled = True Then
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
    ''' Only the SetXml = True path does anything. It copies one cell from row 0 of TableName into
    ''' Hdnxml and throws if the table or column is missing or the table has no rows. With SetXml =
    ''' False the call has no effect.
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
    ''' Resets every form column to "" instead of DBNull, and adds rows first where a table is
    ''' empty. In TBLCONTROL only OprBrID is blanked; gridclaimdet keeps its last value.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            Dim dRow As DataRow
            Dim aRow As DataRow
            Dim lformRow As DataRow
            Dim ltblcontrolRow As DataRow
            Dim ltblcontroldefRow As DataRow
            If dsFlds.Tables("SAM_tClaim").Rows.Count <= 0 Then
                dRow = dsFlds.Tables("SAM_tClaim").NewRow
                dsFlds.Tables("SAM_tClaim").Rows.Add(dRow)
            End If
            lformRow = dsFlds.Tables("SAM_tClaim").Rows(0)
            With lformRow
                .Item("DRefiId") = ""
                .Item("RefiId") = ""
                .Item("RefiAc") = ""
                .Item("DRefiAc") = ""
                .Item("ClaimNo") = ""
                .Item("DClaimNo") = ""
                .Item("ClaimAmt") = ""
                .Item("TTNTotAmt") = ""
                .Item("EligiId") = ""
                .Item("AsonDate") = ""
            End With

            '-----START:Control definitions
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                aRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(aRow)
            End If
            ltblcontrolRow = dsFlds.Tables("TBLCONTROL").Rows(0)
            With ltblcontrolRow
                .Item("OprBrID") = ""
            End With
            '------End of grid definitions

            '------Start: Declarations
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                lformRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(lformRow)
            End If
            ltblcontroldefRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            With ltblcontroldefRow
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                aRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(aRow)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Switches the page between key entry and data entry. On a child page, all four parent-form
    ''' calls get False whatever the argument. Otherwise the parent's non-key controls follow
    ''' ShwNonKeyflds and its key controls get the opposite value.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            If IsChildPage = True Then
                Call FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                Call FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
                FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)
            End If
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            ' This runs after FnEnableCtls and sets the same seven textboxes, so their final
            ' Enabled value is Not ShwNonKeyflds. For example, True enables them and then disables
            ' them again.
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)
            ' IsSetFocus defaults to True; passing False changes enablement without moving focus.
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
    Public Function FnFocusToFirstKCtl()
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Save round trip: copy controls to dsFlds, stamp evDateTime, and serialize ColnEntVar with
    ''' dsFlds for FnSetToDB. Element 0 of the returned array is this function's result; element 1
    ''' is reply XML that is parsed back into dsFlds. An array shorter than two elements throws
    ''' here. The controls are not refreshed, so FnRetriveFromDs must be called to show the reply.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            Dim sArr() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            sArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(sArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = sArr(0)
            Call FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Runs the same steps as FnExecuteValues, including the call to FnSetToDB; only the function
    ''' returning element 0 differs.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            Dim sArr() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            sArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(sArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = sArr(0)
            Call FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same round trip as FnExecuteValues, but sent through FnCallFrmUIEvent with the control and
    ''' event names, so the server can react to a single UI event.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            Dim sArr() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            sArr = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(sArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = sArr(0)
            Call FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other round trips, this does not call FnAssignToDataset first. It sends dsFlds
    ''' exactly as it stands, for example as just built by FnInitDataset.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            Dim sArr() As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            sArr = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(sArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = sArr(0)
            Call FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Works in two modes on a "|"-separated task list. With a function name, "A|B" and
    ''' "FnExecuteTasks" yield "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty name, each
    ''' task is run on the server through FnExeCuteServerTasks and the result stays Nothing. Split
    ''' on "" gives one empty element, so one empty task would be produced; FnExecuteTask skips that
    ''' case.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim sArrTasks() As String
            Dim lUbounds As Integer
            Dim lCount As Integer
            sArrTasks = Split(Value, "|")
            lUbounds = sArrTasks.Length - 1
            For lCount = 0 To lUbounds
                If FnName <> "" Then
                    ' The implicit return variable starts as Nothing, which VB concatenation
                    ' treats as "", so the first call needs no initialization.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & sArrTasks(lCount) & "');"
                Else
                    FnExeCuteServerTasks(sArrTasks(lCount))
                End If
            Next
            Return FnSplitTaskGrp
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Runs the tasks named in evTaskName after a server reply and saves the list in
    ''' ViewState("ScrTaskName"). IsFromPB only chooses the script key. RegisterStartupScript
    ''' ignores a second registration under the same key in one request, so two calls with the same
    ''' IsFromPB value emit the script only once.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Dim lstr As String
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' In VB, Nothing compares equal to "", so a missing evTaskName skips the whole block,
            ' including AsgnEntColintoStorage.
            If ViewState("ScrTaskName") <> "" Then
                lstr = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                If IsFromPB = False Then
                    Page.RegisterStartupScript("ExecuteTask", lstr)
                Else
                    Page.RegisterStartupScript("DefaultExecuteTask", lstr)
                End If
                ' The same tasks also run on the server now. The registered script only runs in
                ' the browser after the response, so the server-side execution happens first.
                Call FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                Call AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

#End Region ' End of Code Behind Functions 

End Class
