' Moves claim data between the controls of the UL_Claim_Excess page and a four-table DataSet,
' dsFlds, and relays that DataSet to objOMan for execute, print, UI-event and page-init requests.
' FnInitDataset builds the tables with one row each. FnAssignToDataset copies controls into row 0
' before a request, and FnRetriveFromDs copies row 0 back into the controls. Each request
' serialises dsFlds to XML, parses the reply XML back into dsFlds, then hands off to
' FnExecuteTask, which emits client script and runs server tasks from the returned task list.
' Other members switch enabling, focus and clearing between key and non-key fields, and every
' Catch only rethrows.
#Region "Imports"
Imports System.web.UI
Imports System.web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports TTActionHandler.Action
Imports WELNONOFRW.FRW
Imports System.Drawing
Imports TTControl.WebControls.Calendar
Imports System.Math
Imports TTDateWeb.TTControl

#End Region


Partial Public Class UL_Claim_Excess
    Inherits System.Web.UI.Page

#Region "Variables Declaration"
#End Region

#Region "Designer Variables"
#End Region


#Region "Dataset Preparation"
    ''' <summary>
    ''' Must run before any other method here, because every other method indexes dsFlds.Tables by
    ''' name and reads row 0. Each table gets its single row before its columns exist, so the
    ''' columns added afterwards give that row DBNull in every cell.
    ''' </summary>
    Function FnInitDataset()

        Try
            Dim objRow As DataRow
            Dim objCol As DataColumnCollection
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            'Section for Individual table



            dsFlds.Tables.Add("SAM_tClaim")
            objRow = dsFlds.Tables("SAM_tClaim").NewRow()
            dsFlds.Tables("SAM_tClaim").Rows.Add(objRow)


            objCol = dsFlds.Tables("SAM_tClaim").Columns
            With objCol
                ' All ten claim columns are typed String, so amounts and the date travel as text
                ' and are never parsed in this class.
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


            objCol = Nothing


            ' TBLCONTROL holds page-level values: the operating branch from HDNOprBrID and the
            ' grid value from btnHidden.
            dsFlds.Tables.Add("TBLCONTROL")
            objRow = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(objRow)

            objCol = dsFlds.Tables("TBLCONTROL").Columns
            With objCol
                .Add("OprBrID", Type.GetType("System.String"))
                .Add("datagrid_claim", Type.GetType("System.String"))

            End With
            objCol = Nothing

            ' TBLCONTROLDEF mirrors the three hidden fields HDN_HDU_PK_ID, HDN_URL and
            ' HdnDynTlBrChange, the same three that FnClearCtls blanks on the page.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            objRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(objRow)

            objCol = dsFlds.Tables("TBLCONTROLDEF").Columns
            With objCol
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))

            End With
            objCol = Nothing

            ' The seven TBLOMTASK columns are never referenced by name in this class; they are
            ' reached only through ProcClearOMTaskDS and FnGetOMTaskGroup.
            dsFlds.Tables.Add("TBLOMTASK")
            objRow = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(objRow)

            objCol = dsFlds.Tables("TBLOMTASK").Columns
            With objCol
                .Add("CTLID", Type.GetType("System.String"))
                .Add("ENABLE", Type.GetType("System.String"))
                .Add("VISIBLE", Type.GetType("System.String"))
                .Add("READONLY", Type.GetType("System.String"))
                .Add("ROWHIDE", Type.GetType("System.String"))
                .Add("CLEARCTL", Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", Type.GetType("System.String"))

            End With
            objCol = Nothing ''End of OM Task Group
        Catch  'Dataset preparation error
            ' A bare Throw rethrows with the original stack trace, so the caller sees the first
            ' failing call.
            Throw
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Page-to-dataset half of the round trip. FnExecuteValues, FnPrintValues and FnUIEventRtnFuncs
    ''' call it first so that the request carries the current input. Only row 0 of each table is
    ''' written, and any later rows are left untouched.
    ''' </summary>
    Function FnAssignToDataset()
        Try
            Dim objDocRow As DataRow
            Dim objCtrlRow As DataRow
            Dim objCtrlDefRow As DataRow
            Dim objOMTaskRow As DataRow

            ' Recreates row 0 if the table has been emptied, so the Rows(0) access below cannot
            ' fail on an empty table; the same guard precedes every table access in this class.
            If dsFlds.Tables("SAM_tClaim").Rows.Count <= 0 Then
                objDocRow = dsFlds.Tables("SAM_tClaim").NewRow()
                dsFlds.Tables("SAM_tClaim").Rows.Add(objDocRow)
            End If

            With dsFlds.Tables("SAM_tClaim").Rows(0)
                ' Each D-prefixed control is stored in its own column beside its plain partner,
                ' and FnRetriveFromDs restores each pair separately.
                .Item("DRefiId") = DTXTRefiId.Text.ToString
                ' The CType casts need TXTRefiId and TXTRefiAc to be TextBox instances at run
                ' time; any other control type raises InvalidCastException here and in every
                ' method that repeats the cast.
                .Item("RefiId") = CType(TXTRefiId, TextBox).Text.ToString

                .Item("RefiAc") = CType(TXTRefiAc, TextBox).Text.ToString
                .Item("DRefiAc") = DTXTRefiAc.Text.ToString


                .Item("DClaimNo") = DTXTClaimNo.Text.ToString
                .Item("ClaimNo") = TXTClaimNo.Text.ToString
                .Item("ClaimAmt") = TXTClaimAmt.Text.ToString
                .Item("TTNTotAmt") = TTNTotAmt.Text.ToString

                .Item("EligiId") = TXTEligiId.Text.ToString
                ' AsonDate is the raw text of TTDAsonDate, with no date parsing or format check on
                ' the way into the dataset.
                .Item("AsonDate") = TTDAsonDate.Text.ToString

            End With

            '***********************************************************************
            '**** Control Table - Control Level
            '***********************************************************************
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                objCtrlRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(objCtrlRow)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrID") = HDNOprBrID.Value.ToString
                ' The grid column is filled from the hidden button's value, not from either grid.
                ' FnRetriveFromDs never writes it back to the page; M, V and G show it through ProcShowRecGrid.
                .Item("datagrid_claim") = btnHidden.Value.ToString
            End With


            '***********************************************************************
            '**** Control Definition Table - Control Level
            '***********************************************************************
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                objCtrlDefRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(objCtrlDefRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
            End With

            ' Only the row is ensured here; the task-group columns are then passed to
            ' ProcClearOMTaskDS along with the whole dataset.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                objOMTaskRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(objOMTaskRow)
            End If
            ProcClearOMTaskDS(dsFlds)

        Catch 'dataset assignment error
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Reverse of FnAssignToDataset, used after a reply has been parsed into dsFlds. The four
    ''' status labels are filled from FnRtnColValue rather than from the tables.
    ''' </summary>
    Function FnRetriveFromDs()
        Try

            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")


            Dim objDocRow As DataRow
            Dim objCtrlRow As DataRow
            Dim objCtrlDefRow As DataRow
            Dim objOMTaskRow As DataRow

            If dsFlds.Tables("SAM_tClaim").Rows.Count <= 0 Then
                objDocRow = dsFlds.Tables("SAM_tClaim").NewRow()
                dsFlds.Tables("SAM_tClaim").Rows.Add(objDocRow)
            End If
            With dsFlds.Tables("SAM_tClaim").Rows(0)
                ' Reads go through FnChkDBNull with "String" because any cell may still hold the
                ' DBNull that FnInitDataset leaves until a value is assigned.
                DTXTRefiId.Text = FnChkDBNull(.Item("DRefiId"), "String")
                CType(TXTRefiId, TextBox).Text = FnChkDBNull(.Item("RefiId"), "String")

                CType(TXTRefiAc, TextBox).Text = FnChkDBNull(.Item("RefiAc"), "String")

                DTXTRefiAc.Text = FnChkDBNull(.Item("DRefiAc"), "String")


                TXTClaimNo.Text = FnChkDBNull(.Item("ClaimNo"), "String")

                DTXTClaimNo.Text = FnChkDBNull(.Item("DClaimNo"), "String")

                TXTClaimAmt.Text = FnChkDBNull(.Item("ClaimAmt"), "String")
                TTNTotAmt.Text = FnChkDBNull(.Item("TTNTotAmt"), "String")


                TXTEligiId.Text = FnChkDBNull(.Item("EligiId"), "String")

                TTDAsonDate.Text = FnChkDBNull(.Item("AsonDate"), "String")

            End With


            '***********************************************************************
            '**** Control Table - Control Level
            '***********************************************************************
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                objCtrlRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(objCtrlRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)


                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")

            End With


            '***********************************************************************
            '**** Control Definition Table - Control Level
            '***********************************************************************
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                objCtrlDefRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(objCtrlDefRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                objOMTaskRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(objOMTaskRow)
            End If
            ' With row 0 ensured, the whole dataset goes to FnGetOMTaskGroup, the read-side
            ' counterpart of ProcClearOMTaskDS in FnAssignToDataset.
            FnGetOMTaskGroup(dsFlds)

        Catch 'dataset retrieval error
            Throw
        End Try
    End Function

    Function FnClearParentFrmCtls()
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Ctrl is late-bound, so any object with a writable Checked member works, and one without it
    ''' fails only at run time. Only the exact string "Y" checks the control; "y", "N", an empty
    ''' string or Nothing all uncheck it.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            If CtrlValue = "Y" Then
                Ctrl.Checked() = True
            Else
                Ctrl.Checked() = False
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks only the three hidden fields that mirror TBLCONTROLDEF; the claim fields are cleared
    ''' by FnClearKeyCtls.
    ''' </summary>
    Function FnClearCtls()
        Try


            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""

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
    ''' Resets every claim entry field, both D-prefixed and plain, then empties both grids.
    ''' </summary>
    Function FnClearKeyCtls()
        Try
            DTXTRefiId.Text = ""
            CType(TXTRefiId, TextBox).Text = ""

            DTXTRefiAc.Text = ""
            DTXTClaimNo.Text = ""

            CType(TXTRefiAc, TextBox).Text = ""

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


            ' A bind with a Nothing source renders no rows. Clearing Columns afterwards also drops
            ' every column the grid held, so a later bind has to rebuild them.
            gridclaim.Columns.Clear()
            ' gridclaimDet is emptied the same way, but its Visible flag is left as it was.
            gridclaimDet.DataSource = Nothing
            gridclaimDet.DataSource = ""
            gridclaimDet.DataSource = Nothing

            gridclaimDet.DataBind()


            gridclaimDet.Columns.Clear()
        Catch
            Throw
        End Try


    End Function

    Function FnFocusToFirstCtl()
        Try
            ' Page.SetFocus by control ID puts the cursor in TXTRefiId on the next render;
            ' FnShowNonKeyFlds calls this when non-key fields are shown.
            SetFocus("TXTRefiId")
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
    ''' Covers the same seven controls as FnEnableKeyCtls, so when both run, the later call decides
    ''' their final state.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            CType(TXTRefiId, TextBox).Enabled = Enabled
            CType(TXTRefiAc, TextBox).Enabled = Enabled
            TXTClaimNo.Enabled = Enabled
            TXTClaimAmt.Enabled = Enabled
            TTNTotAmt.Enabled = Enabled
            TXTEligiId.Enabled = Enabled
            TTDAsonDate.Enabled = Enabled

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

    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            CType(TXTRefiId, TextBox).Enabled = Enabled
            CType(TXTRefiAc, TextBox).Enabled = Enabled
            TXTClaimNo.Enabled = Enabled
            TXTClaimAmt.Enabled = Enabled
            TTNTotAmt.Enabled = Enabled
            TXTEligiId.Enabled = Enabled
            TTDAsonDate.Enabled = Enabled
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
    ''' Drives the three TTFTXT find controls through the HTML disabled attribute and swaps their
    ''' CSS class between find and finddisabled, so appearance and state change together. Removing
    ''' Class first leaves exactly one class value whichever branch runs.
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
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
    ''' Only the set direction acts. With SetXml True, the cell of column CtlName in row 0 of
    ''' TableName goes into Hdnxml; with False, nothing happens. An unknown table or column name
    ''' makes the lookup throw.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Writes empty strings, not DBNull, into every column it names, so a read after clearing
    ''' yields "" directly. datagrid_claim in TBLCONTROL is not named here and keeps its value.
    ''' </summary>
    Function FnClearDataset()
        Try
            Dim objDocRow As DataRow
            Dim objCtrlRow As DataRow
            Dim objCtrlDefRow As DataRow

            Dim objOMTaskRow As DataRow

            If dsFlds.Tables("SAM_tClaim").Rows.Count <= 0 Then
                objDocRow = dsFlds.Tables("SAM_tClaim").NewRow()
                dsFlds.Tables("SAM_tClaim").Rows.Add(objDocRow)
            End If
            With dsFlds.Tables("SAM_tClaim").Rows(0)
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

            '***********************************************************************
            '**** Control Table - Control Level
            '***********************************************************************
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                objCtrlRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(objCtrlRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrID") = ""
            End With


            '***********************************************************************
            '**** Control Definition Table - Control Level
            '***********************************************************************
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                objCtrlDefRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(objCtrlDefRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                objOMTaskRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(objOMTaskRow)
            End If
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function

    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' On a child page all four parent-form groups are forced off whatever the argument;
            ' otherwise the parent groups follow the same key/non-key split as this page.
            If IsChildPage = True Then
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

            ' Example: ShwNonKeyflds True runs FnEnableCtls(True) and then FnEnableKeyCtls(False),
            ' so the seven shared controls end disabled, and FnEnableSubKeyCtls(False) greys the
            ' find controls. With False, the controls and the find controls all end enabled.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)

            ' IsSetFocus False lets a caller change the enabled state without moving the cursor.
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

    Function FnFocusToFirstKCtl()
        Try
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' The order matters: controls are copied in, evDateTime is stamped, then dsFlds is serialised
    ''' and sent through objOMan.FnSetToDB. The reply array must hold at least two entries: element
    ''' 1 is XML parsed back into dsFlds, and element 0 is returned. FnExecuteTask runs only after
    ''' that parse, since it acts on evTaskName.
    ''' </summary>
    Function FnExecuteValues()
        Try
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim rtnvalue() As String

            rtnvalue = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(rtnvalue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = rtnvalue(0)

            FnExecuteTask()

        Catch ' procedure not defined or other error
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Follows the same path as FnExecuteValues, including the same FnSetToDB call; only the
    ''' returned method name differs.
    ''' </summary>
    Function FnPrintValues()
        Try
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim rtnvalue() As String

            rtnvalue = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(rtnvalue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = rtnvalue(0)

            FnExecuteTask()

        Catch ' procedure not defined or other error
            Throw
        End Try


    End Function

    ''' <summary>
    ''' Same round trip, but it goes through FnCallFrmUIEvent with the control and event names
    ''' passed alongside the XML; element 0 of the reply is returned as a string.
    ''' </summary>
    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim rtnvalue() As String
            rtnvalue = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(rtnvalue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = rtnvalue(0)

            FnExecuteTask()

        Catch ' other error
            Throw
        End Try


    End Function

    ''' <summary>
    ''' Unlike the other request methods, this does not call FnAssignToDataset first, so it sends
    ''' dsFlds exactly as it stands.
    ''' </summary>
    Function FnPageInitFuncs() As String
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim rtnvalue() As String
            rtnvalue = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(rtnvalue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = rtnvalue(0)
            FnExecuteTask()
        Catch ' procedure not defined or other error
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits a pipe-separated task list. Example: Value "A|B" with FnName "FnExecuteTasks" returns
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty FnName, each part goes to
    ''' FnExeCuteServerTasks instead and the return value stays Nothing. A trailing pipe yields an
    ''' empty last part, which is processed too.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim strSplit() As String = Split(Value, "|")
            Dim i As Integer
            Dim cnt As Integer
            Dim FnString As String

            cnt = strSplit.Length - 1
            For i = 0 To cnt
                If FnName <> "" Then
                    ' FnString starts as Nothing; VB string concatenation treats that as an empty
                    ' string, so the first append needs no initial value.
                    FnString = FnString & FnName & "('" & strSplit(i) & "');"
                Else
                    FnExeCuteServerTasks(strSplit(i))
                End If
            Next
            Return FnString

        Catch ' procedure not defined or other error
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Every request method ends here. The task list is kept in ViewState across postbacks, and a
    ''' missing or empty evTaskName skips the script output, the server tasks and
    ''' AsgnEntColintoStorage alike.
    ''' </summary>
    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Me.ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If Me.ViewState("ScrTaskName") <> "" Then
                Dim Str As String
                Str = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' Startup scripts are keyed, and a second registration under the same key in one
                ' request is ignored. Calls with IsFromPB True therefore use a separate key, so
                ' both blocks can render.
                If IsFromPB = False Then

                    RegisterStartupScript("ExecuteTask", Str)
                Else
                    RegisterStartupScript("DefaultExecuteTask", Str)
                End If
                ' The same list then runs server-side: an empty FnName makes FnSplitTaskGrp call
                ' FnExeCuteServerTasks for each part, after the client script is queued but before
                ' the page renders.
                Call FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()

            End If
        Catch  ' procedure not defined or other error
            Throw
        End Try
    End Function

End Class
