' Copies values between a page's input and hidden controls and the shared DataSet dsFlds, and
' drives the page's round trips through objOMan. FnAssignToDataset writes control values into row
' 0 of the SAM_tREFI, TBLCONTROL and TBLCONTROLDEF tables, FnRetriveFromDs reads them back, and
' the clear functions blank either the controls or the DataSet. FnExecuteValues, FnPrintValues,
' FnUIEventRtnFuncs and FnPageInitFuncs turn dsFlds into an XML message, send it through objOMan,
' load the reply back into dsFlds and then call FnExecuteTask. FnExecuteTask turns the returned
' evTaskName list into client script and per-task server calls. FnShowNonKeyFlds switches the page
' between editing its key fields and editing its other fields.
Imports System.Data
Imports System.Math
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web
Imports System.Web.Mail

Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW
Imports WELNONO.OM_CustInfo
Partial Public Class UL_RefinanceMst
    Inherits System.Web.UI.Page


#Region "System Generated Functions - DONOT Modify"
    ' Ctls to dsFlds
    Public Function FnAssignToDataset()
        ' This Function Assigns UI Value to DataSet
        Try
            ' Only row 0 of each table is ever used, so an empty table gets one blank row first;
            ' otherwise Rows(0) would throw on a first save.
            If dsFlds.Tables("SAM_tREFI").Rows.Count <= 0 Then
                Dim NewRow As DataRow
                NewRow = dsFlds.Tables("SAM_tREFI").NewRow()
                dsFlds.Tables("SAM_tREFI").Rows.Add(NewRow)
            End If
            With dsFlds.Tables("SAM_tREFI").Rows(0)
                ' Each control's text is stored as a string, the amount fields TotDisb and
                ' TotOutstng included. Note the column-to-control pairs that differ in name:
                ' DPrdId is filled from DTXTEAppliPrd.
                .Item("DRefiID") = DTXTRefiID.Text.ToString
                .Item("RefiID") = TXTRefiID.Text.ToString
                .Item("DPrdId") = DTXTEAppliPrd.Text.ToString
                .Item("RefiInsti") = TXTRefiInsti.Text.ToString
                .Item("Mbl") = TXTMbl.Text.ToString
                .Item("Addr1") = TXTAddr1.Text.ToString
                .Item("Addr2") = TXTAddr2.Text.ToString
                .Item("Addr3") = TXTAddr3.Text.ToString
                .Item("ContPersn") = TXTContPersn.Text.ToString
                .Item("Email") = TXTEmail.Text.ToString
                .Item("TotDisb") = TXTTotDisb.Text.ToString
                .Item("TotOutstng") = TXTTotOutstng.Text.ToString
                .Item("EId") = TXTEId.Text.ToString
                .Item("EAppliPrd") = TXTEAppliPrd.Text.ToString
            End With
            ' TBLCONTROL gets the same one-row guarantee and carries only the OprBrID hidden
            ' field.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim NewRow As DataRow
                NewRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(NewRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrID") = HDNOprBrID.Value.ToString
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim NewRow As DataRow
                NewRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(NewRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
            End With
            ' TBLOMTASK gets a row but no control values. Its content is left to
            ' ProcClearOMTaskDS, which receives the whole DataSet.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim NewRow As DataRow
                NewRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(NewRow)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch

            ' Rethrows with the original stack. Every function here uses this pattern, so errors
            ' always reach the caller unchanged.
            Throw


        End Try
    End Function

    ' dsFlds to Ctls
    Public Function FnRetriveFromDs()
        ' This Function Assigns Dataset Value to UI Value
        Try

            ' The status labels are filled from entity values via FnRtnColValue, before any table
            ' is read.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            ' A row added here has DBNull in every column that has no default. That is why each
            ' read below goes through FnChkDBNull with the "String" tag instead of assigning the
            ' item directly.
            If dsFlds.Tables("SAM_tREFI").Rows.Count <= 0 Then
                Dim NewRow As DataRow
                NewRow = dsFlds.Tables("SAM_tREFI").NewRow()
                dsFlds.Tables("SAM_tREFI").Rows.Add(NewRow)
            End If
            With dsFlds.Tables("SAM_tREFI").Rows(0)
                DTXTRefiID.Text = FnChkDBNull(.Item("DRefiID"), "String")
                TXTRefiID.Text = FnChkDBNull(.Item("RefiID"), "String")
                DTXTEAppliPrd.Text = FnChkDBNull(.Item("DPrdId"), "String")
                TXTRefiInsti.Text = FnChkDBNull(.Item("RefiInsti"), "String")
                TXTAddr1.Text = FnChkDBNull(.Item("Addr1"), "String")
                TXTAddr2.Text = FnChkDBNull(.Item("Addr2"), "String")
                TXTAddr3.Text = FnChkDBNull(.Item("Addr3"), "String")
                TXTContPersn.Text = FnChkDBNull(.Item("ContPersn"), "String")
                TXTEmail.Text = FnChkDBNull(.Item("Email"), "String")
                TXTEId.Text = FnChkDBNull(.Item("EId"), "String")
                TXTTotDisb.Text = FnChkDBNull(.Item("TotDisb"), "String")
                TXTMbl.Text = FnChkDBNull(.Item("Mbl"), "String")
                TXTTotOutstng.Text = FnChkDBNull(.Item("TotOutstng"), "String")
                TXTEAppliPrd.Text = FnChkDBNull(.Item("EAppliPrd"), "String")
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim NewRow As DataRow
                NewRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(NewRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim NewRow As DataRow
                NewRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(NewRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim NewRow As DataRow
                NewRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(NewRow)
            End If
            ' FnGetOMTaskGroup receives the whole DataSet, mirroring the ProcClearOMTaskDS call on
            ' the write side.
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
    ''' Ctrl is late-bound, so any object with a Checked property works. Only the exact value "Y"
    ''' checks it; "y", "N", an empty string or any other text unchecks it.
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
    ''' Blanks only the three hidden fields. The visible text boxes are cleared by FnClearKeyCtls.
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
    ''' Clears every visible text box, not just the key ones, so after a call the page shows no
    ''' record data. The hidden fields are left alone.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try

            DTXTRefiID.Text = ""
            TXTRefiID.Text = ""
            DTXTEAppliPrd.Text = ""
            TXTRefiInsti.Text = ""
            TXTAddr1.Text = ""
            TXTAddr2.Text = ""
            TXTAddr3.Text = ""
            TXTContPersn.Text = ""
            TXTEmail.Text = ""
            TXTContPersn.Text = ""
            TXTMbl.Text = ""
            TXTTotOutstng.Text = ""
            TXTEId.Text = ""
            TXTEAppliPrd.Text = ""
            TXTTotDisb.Text = ""


        Catch

            Throw

        End Try
    End Function
    Public Function FnFocusToFirstCtl()
        Try
            ' The ID passed here must match the control's server ID. Focus goes to TXTRefiInsti
            ' when the non-key fields are shown.
            SetFocus("TXTRefiInsti")
        Catch

            Throw

        End Try
    End Function
    ''' <summary>
    ''' The parent-form hooks have no controls to act on, yet FnShowNonKeyFlds still calls them, so
    ''' they must keep this signature.
    ''' </summary>
    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try

        Catch

            Throw

        End Try
    End Function

    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            ' BTNFetch is an HTML control, so it uses Disabled, the inverse of Enabled.
            BTNFetch.Disabled = Not Enabled

            ' TXTRefiID and TXTEId are set here as well as in FnEnableKeyCtls. When both run,
            ' whichever runs last decides their state.
            TXTRefiID.Enabled = Enabled
            TXTRefiInsti.Enabled = Enabled
            TXTAddr2.Enabled = Enabled
            TXTAddr1.Enabled = Enabled
            TXTAddr3.Enabled = Enabled
            TXTEmail.Enabled = Enabled
            TXTContPersn.Enabled = Enabled
            TXTMbl.Enabled = Enabled
            TXTEId.Enabled = Enabled
            TXTEAppliPrd.Enabled = Enabled
            TXTTotDisb.Enabled = Enabled
            TXTTotOutstng.Enabled = Enabled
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
    'Enable Parent Keys Control
    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch

            Throw


        End Try
    End Function
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTRefiID.Enabled = Enabled
            TXTEId.Enabled = Enabled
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
            ' The lookup control's CSS class is switched between find and finddisabled, so its
            ' look follows its disabled state.
            TTFTXTRefiID.Disabled = Not Enabled
            TTFTXTRefiID.Attributes.Remove("Class")
            If Enabled Then
                TTFTXTRefiID.Attributes.Add("Class", "find")
            Else
                TTFTXTRefiID.Attributes.Add("Class", "finddisabled")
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
                ' Copies one column of row 0 into Hdnxml, and only when SetXml is True; False does
                ' nothing. The named table needs at least one row, or Rows(0) throws.
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function
    Public Function FnClearDataset() ' This function clears all the elements of DataSet
        Try
            ' The columns are set to empty strings rather than DBNull, so a later FnRetriveFromDs
            ' shows blank text boxes.
            If dsFlds.Tables("SAM_tREFI").Rows.Count <= 0 Then
                Dim NewRow As DataRow
                NewRow = dsFlds.Tables("SAM_tREFI").NewRow()
                dsFlds.Tables("SAM_tREFI").Rows.Add(NewRow)
            End If
            With dsFlds.Tables("SAM_tREFI").Rows(0)
                .Item("DRefiID") = ""
                .Item("RefiID") = ""
                .Item("DPrdId") = ""
                .Item("RefiInsti") = ""
                .Item("Addr1") = ""
                .Item("Addr2") = ""
                .Item("Addr3") = ""
                .Item("ContPersn") = ""
                .Item("TotOutstng") = ""
                .Item("Email") = ""
                .Item("EId") = ""
                .Item("EAppliPrd") = ""
                .Item("Mbl") = ""
                .Item("TotDisb") = ""
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim NewRow As DataRow
                NewRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(NewRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrID") = ""
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim NewRow As DataRow
                NewRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(NewRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""

            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim NewRow As DataRow
                NewRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(NewRow)
            End If
            ' TBLOMTASK is cleared the same way FnAssignToDataset does it, through
            ' ProcClearOMTaskDS.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' On a child page, all parent-form controls are disabled whatever the mode. Otherwise
            ' parent non-key controls follow ShwNonKeyflds and parent key controls get the
            ' opposite.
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
            ' FnEnableKeyCtls runs after FnEnableCtls so the key boxes end up opposite the others.
            ' With ShwNonKeyflds = True, FnEnableCtls first enables TXTRefiID and TXTEId, then
            ' FnEnableKeyCtls(False) disables them. The result is everything editable except the
            ' two keys.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)
            ' When IsSetFocus is left at its default of True, focus goes to the first field of
            ' whichever group was just enabled.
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

#Region "Page Generated Functions Section - Do Not Modify"
    Public Function FnExecuteValues()
        Try
            ' UI values must go into dsFlds before it is serialized, or the server would get stale
            ' data.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' objOMan returns at least two strings. Index 1 is the reply XML, which is loaded back
            ' into dsFlds; index 0 is the function's return value.
            Dim retValues() As String = objOMan.FnSetToDB((objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = retValues(0)
            ' FnExecuteTask runs only after the reply has been loaded, because it reads evTaskName
            ' from the refreshed entity values.
            FnExecuteTask()
        Catch

            Throw


        End Try
    End Function
   
    ''' <summary>
    ''' Follows the same steps as FnExecuteValues, the same FnSetToDB call included.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim retValues() As String = objOMan.FnSetToDB((objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = retValues(0)
            FnExecuteTask()
        Catch

            Throw


        End Try
    End Function

    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Same round trip as FnExecuteValues, but through FnCallFrmUIEvent, which also
            ' receives the control and event names that raised it.
            Dim retValues() As String = objOMan.FnCallFrmUIEvent((objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = retValues(0)
            FnExecuteTask()
        Catch

            Throw


        End Try
    End Function
    Public Function FnPageInitFuncs() As String
        Try
            ' Unlike the other round trips, FnAssignToDataset is not called here, so dsFlds is
            ' sent as it stands, with only evDateTime stamped.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim retValues() As String = objOMan.FnInitPage((objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = retValues(0)
            FnExecuteTask()
        Catch

            Throw


        End Try
    End Function
    ''' <summary>
    ''' Value is a "|"-separated task list. With a function name, it returns one JavaScript call per
    ''' task. For example, "A|B" with "FnExecuteTasks" gives
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty name, it passes each task to
    ''' FnExeCuteServerTasks and returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim strArr As String()
            Dim x As Integer
            Dim s As Integer

            strArr = Split(Value, "|")
            s = strArr.Length - 1
            For x = 0 To s
                If FnName <> "" Then
                    ' Task names are placed inside single quotes as they are, so a task name must
                    ' not contain a quote.
                    FnSplitTaskGrp += FnName & "('" & strArr(x) & "');"
                Else
                    FnExeCuteServerTasks(strArr(x))
                End If
            Next
        Catch

            Throw

        End Try
    End Function
    'This function executes the task
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ' The task list is kept in ViewState, so it is still readable after this request ends.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If ViewState("ScrTaskName") <> "" Then
                Dim strScript As String
                strScript = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' RegisterStartupScript ignores a second script with an already registered key in
                ' the same request. The two keys let a postback-driven run and a normal run both
                ' emit their script.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", strScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strScript)
                End If
                ' The same task list is then run on the server, one call per task, before the
                ' entity values are stored by AsgnEntColintoStorage.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()

            End If
        Catch

            Throw

        End Try
    End Function
#End Region
    ''' <summary>
    ''' Returns fixed XML under a DETAIL root with one Table element per control, each pairing a
    ''' PageCtlName with the caption to show for it.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>  " & _
"<Table>    " & _
"<PageCtlName>RefiInsti</PageCtlName>    " & _
"<PageCtlCaption>Account ID</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>BrID</PageCtlName>    " & _
"<PageCtlCaption>Branch ID</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>Purpose</PageCtlName>    " & _
"<PageCtlCaption>Purpose</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>OprBrID</PageCtlName>    " & _
"<PageCtlCaption>OprBrID</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>PGCaption</PageCtlName>    " & _
"<PageCtlCaption>Post Dated Cheque Details</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>RefiID</PageCtlName>    " & _
"<PageCtlCaption>Product ID</PageCtlCaption>  " & _
"</Table> " & _
            "<Table>    " & _
"<PageCtlName>Addr1</PageCtlName>    " & _
"<PageCtlCaption>Sanction Amount</PageCtlCaption>  " & _
"</Table>" & _
"<Table>    " & _
"<PageCtlName>Addr2</PageCtlName>    " & _
"<PageCtlCaption>Loan Amount</PageCtlCaption>  " & _
"</Table>" & _
"<Table>    " & _
"<PageCtlName>RevAddr2</PageCtlName>    " & _
"<PageCtlCaption>Revised Loan Amount</PageCtlCaption>  " & _
"</Table>" & _
"<Table>    " & _
"<PageCtlName>ContPersn</PageCtlName>    " & _
"<PageCtlCaption>Revised EMI</PageCtlCaption>  " & _
"</Table>" & _
"<Table>    " & _
"<PageCtlName>RevTenr</PageCtlName>    " & _
"<PageCtlCaption>Revised Tenure</PageCtlCaption>  " & _
"</Table> " & _
"<Table>    " & _
"<PageCtlName>Email</PageCtlName>    " & _
"<PageCtlCaption>Revised Mbl</PageCtlCaption>  " & _
"</Table> " & _
"<Table>    " & _
"<PageCtlName>ExROI</PageCtlName>    " & _
"<PageCtlCaption>Existing Mbl</PageCtlCaption>  " & _
"</Table> " & _
"<Table>    " & _
"<PageCtlName>ExTenr</PageCtlName>    " & _
"<PageCtlCaption>Existing Tenure</PageCtlCaption>  " & _
"</Table>" & _
"<Table>    " & _
"<PageCtlName>ExEMI</PageCtlName>    " & _
"<PageCtlCaption>Existing EMI</PageCtlCaption>  " & _
"</Table> " & _
"</DETAIL>"
        Catch
            Throw
        End Try
    End Function
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function

End Class
