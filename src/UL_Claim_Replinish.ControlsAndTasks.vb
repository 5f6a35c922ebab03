Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Imports WELNONOFRW.FRW
Imports DAL_CustInfo.DAL_CustInfo

Partial Public Class UL_Claim_Replinish
    Inherits System.Web.UI.Page
    ' This Dataset can be used to Save the record and Retrieve the record

#Region "GUI Functions"

    Public Function FnInitDataset()
        'Initialising the Data set to assign values from the GUI
        Try
            dsFlds = New DataSet
            ' The table and column names below are also part of the message format. Renaming any
            ' of them breaks the matching on the other side.
            dsFlds.DataSetName = "DETAIL" 'Please don't change this name; this should match with PB'
            Dim drFlds As DataRow
            Dim dcXmlCols As DataColumnCollection
            dsFlds.Tables.Add("SAM_tClaim")
            drFlds = dsFlds.Tables("SAM_tClaim").NewRow

            ' The row is added before any column exists. Columns added afterwards give this row
            ' DBNull in every field, which is why FnRetriveFromDs reads each value through
            ' FnChkDBNull.
            dsFlds.Tables("SAM_tClaim").Rows.Add(drFlds) 'Adding Rows
            dcXmlCols = dsFlds.Tables("SAM_tClaim").Columns 'Assign the table columns to a datacolumn collection'
            'Dont change below statement, only change the TableName given above
            With dcXmlCols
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

            dsFlds.Tables.Add("TBLCONTROL")
            drFlds = dsFlds.Tables("TBLCONTROL").NewRow

            dsFlds.Tables("TBLCONTROL").Rows.Add(drFlds) 'Adding Rows
            dcXmlCols = dsFlds.Tables("TBLCONTROL").Columns 'Assign the table columns to a datacolumn collection'
            'Dont change below statement, only change the TableName given above
            With dcXmlCols
                .Add("OprBrID", Type.GetType("System.String"))
                .Add("gridclaimdet", Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLCONTROLDEF")
            drFlds = dsFlds.Tables("TBLCONTROLDEF").NewRow

            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drFlds) 'Adding Rows
            dcXmlCols = dsFlds.Tables("TBLCONTROLDEF").Columns 'Assign the table columns to a datacolumn collection'
            'Dont change below statement, only change the TableName given above
            With dcXmlCols
                .Add("HDU_PK_ID", Type.GetType("System.String"))
                .Add("URL", Type.GetType("System.String"))
                .Add("DynTlBrChange", Type.GetType("System.String"))
            End With

            ' TBLOMTASK holds the per-control screen tasks (enable, visible, read-only, row hide,
            ' clear, focus). FnGetOMTaskGroup and ProcClearOMTaskDS work on it.
            dsFlds.Tables.Add("TBLOMTASK")
            drFlds = dsFlds.Tables("TBLOMTASK").NewRow

            dsFlds.Tables("TBLOMTASK").Rows.Add(drFlds) 'Adding Rows
            dcXmlCols = dsFlds.Tables("TBLOMTASK").Columns 'Assign the table columns to a datacolumn collection'
            'Dont change below statement, only change the TableName given above
            With dcXmlCols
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
    Public Function FnAssignToDataset()
        'Assigning the Values from the GUI to the Dataset
        Try
            ' Every read and write goes through Rows(0), so each table must hold at least one row.
            ' This guard re-adds the row if an earlier step left the table empty.
            If dsFlds.Tables("SAM_tClaim").Rows.Count <= 0 Then
                Dim drFlds As DataRow
                drFlds = dsFlds.Tables("SAM_tClaim").NewRow
                dsFlds.Tables("SAM_tClaim").Rows.Add(drFlds) 'Adding Rows
            End If
            With dsFlds.Tables("SAM_tClaim").Rows(0)
                .Item("DRefiId") = DTXTRefiId.Text.ToString
                ' This cast needs TTtext to derive from TextBox; otherwise it throws
                ' InvalidCastException at run time. The same applies wherever TXTRefiId or
                ' TXTRefiAc is cast.
                .Item("RefiId") = CType(TXTRefiId, TextBox).Text.ToString
                .Item("RefiAc") = CType(TXTRefiAc, TextBox).Text.ToString
                .Item("DRefiAc") = DTXTRefiAc.Text.ToString
                .Item("DClaimNo") = DTXTClaimNo.Text.ToString
                .Item("ClaimNo") = TXTClaimNo.Text.ToString
                .Item("ClaimAmt") = TXTClaimAmt.Text.ToString
                .Item("TTNTotAmt") = TTNTotAmt.Text.ToString
                .Item("EligiId") = TXTEligiId.Text.ToString
                .Item("AsonDate") = TTDAsonDate.Text.ToString
            End With


            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drFlds2 As DataRow
                drFlds2 = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drFlds2) 'Adding Rows
            End If

            ' OprBrID is never written from the page. It keeps whatever the last reply or
            ' FnClearDataset left in it.
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' The grid detail column takes the value of btnHidden, not data from the grid
                ' itself.
                .Item("gridclaimdet") = btnHidden.Value.ToString
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drFlds1 As DataRow
                drFlds1 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drFlds1) 'Adding Rows
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drFlds3 As DataRow
                drFlds3 = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drFlds3) 'Adding Rows
            End If

            ' Screen tasks are cleared before every send, so old tasks are not posted back to the
            ' business layer.
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function
    Public Function FnRetriveFromDs()
        '//This Function is used to Retrieve the values from the Dataset to the GUI
        Try
            ' These status bar values come from ColnEntVar, not from dsFlds.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            If dsFlds.Tables("SAM_tClaim").Rows.Count <= 0 Then
                Dim drFlds As DataRow
                drFlds = dsFlds.Tables("SAM_tClaim").NewRow
                dsFlds.Tables("SAM_tClaim").Rows.Add(drFlds) 'Adding Rows
            End If

            With dsFlds.Tables("SAM_tClaim").Rows(0)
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

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drFlds2 As DataRow
                drFlds2 = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drFlds2) 'Adding Rows
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drFlds1 As DataRow
                drFlds1 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drFlds1) 'Adding Rows
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drFlds3 As DataRow
                drFlds3 = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drFlds3) 'Adding Rows
            End If

            ' Screen tasks in the reply are applied last, after field values are loaded, so they
            ' act on the loaded values.
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function
    Public Function FnClearParentFrmCtls()
        'Clearing the GUI fields from Grid or Child Page which is open using GUI
        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Ctrl is late bound, so a control without a Checked property fails only at run time. Only an
    ''' exact "Y" checks the box; "y", "1", "" and Nothing all uncheck it.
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
    Public Function FnClearCtls()
        'Clear the GUI Fields
        Try

            ' Only the hidden fields are cleared here. Key and entry fields are cleared in
            ' FnClearKeyCtls.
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
    Public Function FnClearKeyCtls()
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
            TTNTotAmt.Text = ""
            TTDAsonDate.Text = ""
            gridclaim.Visible = False
            gridclaim.Visible = False
            ' Binding to Nothing renders the grid with no rows. Clearing Columns afterwards also
            ' removes any declared columns for later binds.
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
    Public Function FnFocusToFirstCtl()
        Try
            SetFocus("TXTRefiId") 'To Focus in the GUI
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
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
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
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            '//Enable/ Disable the Search Button in the Key Fields'
            TTFTXTRefiId.Disabled = Not (Enabled)
            TTFTXTRefiAc.Disabled = Not (Enabled)
            TTFTXTClaimNo.Disabled = Not (Enabled)
            '//Over writing the CSS class as Find/ Finddisabled which willdisplay the search icon with enabled or disabled'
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

    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml Then
                ' This runs only when SetXml is True. The table needs a row, and the column must
                ' exist. A DBNull cell throws InvalidCastException when converted to the String
                ' value.
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0)(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function
    Public Function FnClearDataset()
        ' To clear the Records of the Dataset
        Try

            If dsFlds.Tables("SAM_tClaim").Rows.Count <= 0 Then
                Dim drFlds As DataRow
                drFlds = dsFlds.Tables("SAM_tClaim").NewRow
                dsFlds.Tables("SAM_tClaim").Rows.Add(drFlds) 'Adding Rows
            End If

            With dsFlds.Tables("SAM_tClaim").Rows(0)
                ' Fields are reset to "" rather than DBNull, so later reads get an empty string.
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

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drFlds2 As DataRow
                drFlds2 = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drFlds2) 'Adding Rows
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' OprBrID is reset to "" here, even though FnAssignToDataset never sets it.
                .Item("OprBrID") = ""
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drFlds1 As DataRow
                drFlds1 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drFlds1) 'Adding Rows
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drFlds3 As DataRow
                drFlds3 = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drFlds3) 'Adding Rows
            End If

            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' A child page always locks every parent control. Otherwise parent key controls and
            ' parent non-key controls are switched opposite to each other.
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
            ' FnEnableCtls and FnEnableKeyCtls set the same controls, so this later call decides
            ' their final state. Those fields end up enabled only when ShwNonKeyflds is False.
            ' Reordering these calls changes which state wins.
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)
            ' ShwNonKeyflds True sends focus to TXTRefiId. False calls FnFocusToFirstKCtl.
            If IsSetFocus Then
                If ShwNonKeyflds Then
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
#End Region
#Region "Web Events & Functions"
    Public Function FnExecuteValues()
        Try
            ' Assigning the Values from GUI to the Dataset
            FnAssignToDataset()
            ' Date and time are joined with two spaces, e.g. "<date in Global_asax.DateFormat>
            ' 14:05:32.1234567". TimeOfDay prints fractional seconds whenever they are non-zero.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False) 'For PB's

            ''The Query String Message will be passed.three objects should be passed to the Function FuncGetXMLString
            ''ColnEntVar: Not nessary to change
            ''dsFlds: This should contain the tables with data which to pass for lowerlayers
            ''StrErrMsg: This is for PB in the assembly; to set the xml if any errors occurred in Weblayer
            '' First Parameter is for Query String Message
            '' In Second Parameters should be the Dataset in which we receive from lower layer
            Dim arrRtnMsg As String() = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            'Trying to get the XML String from the DataBase by assigning some values to the dataset
            'eStr(0): This will recives True or False after assigning values to dataset
            'eStr(1): This will recives dataset XML which we passed for saving
            objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' arrRtnMsg(0) is the business layer's result flag. arrRtnMsg(1) is the XML that was just
            ' read back into dsFlds and ColnEntVar.
            FnExecuteValues = arrRtnMsg(0)
            ' FnExecuteTask has to stay after FuncGetXMLString, so the task name it reads comes
            ' from this reply.
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    Public Function FnPrintValues()
        Try
            ' Assigning the Values from GUI to the Dataset
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False) 'For PB's

            ''The Query String Message will be passed.three objects should be passed to the Function FuncGetXMLString
            ''ColnEntVar: Not nessary to change
            ''dsFlds: This should contain the tables with data which to pass for lowerlayers
            ''StrErrMsg: This is for PB in the assembly; to set the xml if any errors occurred in Weblayer
            '' First Parameter is for Query String Message
            '' In Second Parameters should be the Dataset in which we receive from lower layer
            Dim arrRtnMsg As String() = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            'Trying to get the XML String from the DataBase by assigning some values to the dataset
            'eStr(0): This will recives True or False after assigning values to dataset
            'eStr(1): This will recives dataset XML which we passed for saving
            objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = arrRtnMsg(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            'Assigning the Values from GUI to the Dataset
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False) 'For PB's

            ''This Function for calling the business layer functions;
            ''The three objects:CtlName,EventName, blnAllowOverride
            ''CtlName: Control Name
            ''EventName: Event Name of a control
            ''blnAllowOverride: This is for PB's.
            Dim objStr() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            'Trying to get the XML String from the DataBase by assigning some values to the dataset
            'eStr(0): This will recives True or False after assigning values to dataset
            'eStr(1): This will recives dataset XML which we passed for saving
            objXmlMsg.FuncGetXMLString(objStr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = objStr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    Public Function FnPageInitFuncs() As String
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False) 'For PB's

            ''This Function for calling the business layer functions;
            ''The three objects:CtlName,EventName, blnAllowOverride
            ''CtlName: Control Name
            ''EventName: Event Name of a control
            ''blnAllowOverride: This is for PB's.
            Dim objStr() As String = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            'Trying to get the XML String from the DataBase by assigning some values to the dataset
            'eStr(0): This will recives True or False after assigning values to dataset
            'eStr(1): This will recives dataset XML which we passed for saving
            objXmlMsg.FuncGetXMLString(objStr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = objStr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Splits on "|". A non-empty FnName builds a script string. An empty FnName runs each part
    ''' through FnExeCuteServerTasks and returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim arrTasks() As String, i As Integer
            arrTasks = Split(Value, "|")
            For i = 0 To arrTasks.Length - 1
                If FnName <> "" Then
                    ' The result starts as Nothing, and Nothing plus a string gives that string,
                    ' so the first task needs no special case.
                    FnSplitTaskGrp = FnSplitTaskGrp + FnName + "('" + arrTasks(i) + "');"
                Else
                    FnExeCuteServerTasks(arrTasks(i))
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Dim strTmp As String
            ' The task list is kept in ViewState so it is still available to this page on the next
            ' postback.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' If evTaskName is missing, ViewState holds Nothing, which VB compares equal to "", so
            ' no script is registered and no server task runs.
            If ViewState("ScrTaskName") <> "" Then
                ' Each task in the "|" separated list becomes one client call. For example, "A|B"
                ' gives "FnExecuteTasks('A');FnExecuteTasks('B');".
                strTmp = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' The two keys are distinct, so a normal call and an IsFromPB call can both emit a
                ' script in the same request. A second registration under the same key in one
                ' request is ignored.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", strTmp)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strTmp)
                End If
                ' With an empty function name, the same list is run on the server one task at a
                ' time. This happens after the client script is registered.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                ' Entity values are stored only when there was at least one task to run.
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
