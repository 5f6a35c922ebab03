' Moves claim data between the page's controls and single-row tables in the shared dsFlds DataSet,
' and sends that DataSet to objOMan as XML. FnAssignToDataset copies control values into row 0 of
' each table before a call goes out, and FnRetriveFromDs copies them back into the controls.
' FnExecuteValues, FnPrintValues, FnUIEventRtnFuncs and FnPageInitFuncs each serialize dsFlds,
' call objOMan, reload dsFlds from the returned XML and then run FnExecuteTask, which turns the
' returned evTaskName list into startup script. The claim button fetches claim rows, binds them to
' datagrid_claim and keeps their XML in btnHidden, which later postbacks read back.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports CustInfo.SysDefClass
Imports WELNONOFRW.FRW
Imports WELNONO.OM_CustInfo
Imports System.Web.Services

Partial Public Class UL_Claim

    Inherits System.Web.UI.Page




#Region "Page Level Functions & Sub Routines"

    ''' <summary>
    ''' Every table used here must already be in dsFlds, because dsFlds.Tables(name) on a missing
    ''' name gives Nothing and .Rows then throws. An empty table first gets a blank row so that
    ''' Rows(0) does not throw IndexOutOfRangeException.
    ''' </summary>
    Function FnAssignToDataset()


        Try

            If dsFlds.Tables("SAM_tClaim").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("SAM_tClaim").NewRow
                dsFlds.Tables("SAM_tClaim").Rows.Add(dr)
            End If
            With dsFlds.Tables("SAM_tClaim").Rows(0)

                .Item("DRefiId") = DTXTRefiId.Text.ToString()
                ' The cast throws InvalidCastException if TXTRefiId is not a TextBox. The same
                ' cast is used wherever this control and TXTRefiAc are read or written.
                .Item("RefiId") = CType(TXTRefiId, TextBox).Text.ToString()
                .Item("RefiAc") = CType(TXTRefiAc, TextBox).Text.ToString()
                .Item("ClaimNo") = TXTClaimNo.Text.ToString()
                .Item("ClaimAmt") = TXTClaimAmt.Text.ToString()
                .Item("EligiId") = TXTEligiId.Text.ToString()
                .Item("Totamt") = totamt.Text.ToString()

                ' The same text box fills both ClaimAmt and TXTClaimAmt. FnRetriveFromDs reads the
                ' TXTClaimAmt column last, so that column decides what the box shows.
                .Item("TXTClaimAmt") = TXTClaimAmt.Text.ToString()

            End With


            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrID") = HDNOprBrID.Value.ToString()
                ' The claim rows XML that BTNClaimProcess stored in btnHidden travels to the
                ' middle tier in this column. FnRetriveFromDs does not read it back.
                .Item("datagrid_claim") = btnHidden.Value.ToString()
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString()
                .Item("URL") = HDN_URL.Value.ToString()
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString()
            End With

            ' TBLOMTASK only gets its row guaranteed here before dsFlds is passed to
            ' ProcClearOMTaskDS.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            End If

            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Reverses FnAssignToDataset, filling the controls from row 0 of each table. It is run after
    ''' objOMan has reloaded dsFlds, so the page shows what the middle tier returned.
    ''' </summary>
    Function FnRetriveFromDs()

        Try


            ' The status bar text comes from entity column values rather than from dsFlds tables.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            If dsFlds.Tables("SAM_tClaim").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("SAM_tClaim").NewRow
                dsFlds.Tables("SAM_tClaim").Rows.Add(dr)
            End If
            With dsFlds.Tables("SAM_tClaim").Rows(0)

                ' Each column goes through FnChkDBNull before CStr. A row that was just added
                ' holds DBNull in every column without a default, and CStr would throw on DBNull.
                DTXTRefiId.Text = CStr(FnChkDBNull(.Item("DRefiId"), "String"))
                CType(TXTRefiId, TextBox).Text = CStr(FnChkDBNull(.Item("RefiId"), "String"))
                CType(TXTRefiAc, TextBox).Text = CStr(FnChkDBNull(.Item("RefiAc"), "String"))
                TXTClaimNo.Text = CStr(FnChkDBNull(.Item("ClaimNo"), "String"))
                TXTClaimAmt.Text = CStr(FnChkDBNull(.Item("ClaimAmt"), "String"))
                TXTEligiId.Text = CStr(FnChkDBNull(.Item("EligiId"), "String"))
                ' This overwrites the value set from ClaimAmt two lines earlier. When the two
                ' columns differ, the TXTClaimAmt column wins.
                TXTClaimAmt.Text = CStr(FnChkDBNull(.Item("TXTClaimAmt"), "String"))
                totamt.Text = CStr(FnChkDBNull(.Item("Totamt"), "String"))

            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)


                ' OprBrID is the only TBLCONTROL column restored. The datagrid_claim column is not
                ' written back into btnHidden.
                HDNOprBrID.Value = CStr(FnChkDBNull(.Item("OprBrID"), "String"))

            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)


                HDN_HDU_PK_ID.Value = CStr(FnChkDBNull(.Item("HDU_PK_ID"), "String"))
                HDN_URL.Value = CStr(FnChkDBNull(.Item("URL"), "String"))
                HdnDynTlBrChange.Value = CStr(FnChkDBNull(.Item("DynTlBrChange"), "String"))
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            End If

            ' Runs only after the TBLOMTASK row exists, so FnGetOMTaskGroup always receives a
            ' dsFlds with that row present.
            FnGetOMTaskGroup(dsFlds)


        Catch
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
    ''' Ctrl is late-bound, so a control without a Checked property fails only at run time. Only the
    ''' exact string "Y" checks the box; "y", "" or any other value clears it.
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
    ''' Clears only the hidden definition fields. Visible claim fields and grids are cleared by
    ''' FnClearKeyCtls instead.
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
    ''' Empties the visible claim fields, then unbinds and hides both grids. Binding with no data
    ''' source renders each grid empty, and clearing Columns then drops its column definitions.
    ''' </summary>
    Function FnClearKeyCtls()


        Try

            DTXTRefiId.Text = ""
            CType(TXTRefiId, TextBox).Text = ""
            CType(TXTRefiAc, TextBox).Text = ""
            TXTClaimNo.Text = ""
            TXTClaimAmt.Text = ""
            TXTEligiId.Text = ""
            totamt.Text = ""
            gridclaim.Visible = False
            gridclaim.DataSource = Nothing
            gridclaim.DataSource = Nothing
            gridclaim.Visible = False
            gridclaim.DataSource = Nothing
            gridclaim.DataSource = ""
            gridclaim.DataSource = Nothing
            gridclaim.DataBind()
            gridclaim.Columns.Clear()
            datagrid_claim.DataSource = Nothing
            datagrid_claim.DataSource = ""
            datagrid_claim.DataSource = Nothing

            datagrid_claim.DataBind()
            datagrid_claim.Columns.Clear()

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Page.SetFocus takes the control ID as a string, so renaming TXTRefiAc requires changing this
    ''' literal too.
    ''' </summary>
    Function FnFocusToFirstCtl()

        Try
            SetFocus("TXTRefiAc")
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
    ''' TXTRefiId and TXTEligiId are set both here and in FnEnableKeyCtls. FnShowNonKeyFlds calls
    ''' the key version second, so the key setting decides.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)


        Try

            CType(TXTRefiId, TextBox).Enabled = Enabled
            CType(TXTRefiAc, TextBox).Enabled = Enabled
            TXTClaimAmt.Enabled = Enabled
            TXTClaimNo.Enabled = Enabled
            TXTEligiId.Enabled = Enabled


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
            TXTEligiId.Enabled = Enabled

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
    ''' The lookup button's class attribute is removed before one is added, so exactly one class
    ''' value ("find" or "finddisabled") is left, matching the Disabled state.
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)

        Try
            TTFTXTRefiId.Disabled = Not Enabled
            TTFTXTRefiId.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTRefiId.Attributes.Add("Class", "find")
            Else : TTFTXTRefiId.Attributes.Add("Class", "finddisabled")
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
    ''' The call only acts when SetXml is True, copying one cell of row 0 into Hdnxml. An empty
    ''' table throws IndexOutOfRangeException, and a DBNull cell makes CStr throw
    ''' InvalidCastException.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)

        Try
            If SetXml Then
                Hdnxml.Value = CStr(dsFlds.Tables(TableName).Rows(0).Item(CtlName))
            End If


        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks the same columns FnAssignToDataset fills, using "" rather than DBNull. The
    ''' datagrid_claim column in TBLCONTROL is left as it was.
    ''' </summary>
    Function FnClearDataset()


        Try

            If dsFlds.Tables("SAM_tClaim").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("SAM_tClaim").NewRow
                dsFlds.Tables("SAM_tClaim").Rows.Add(dr)
            End If
            With dsFlds.Tables("SAM_tClaim").Rows(0)

                .Item("DRefiId") = ""
                .Item("RefiId") = ""
                .Item("RefiAc") = ""
                .Item("ClaimNo") = ""
                .Item("ClaimAmt") = ""
                .Item("EligiId") = ""
                .Item("TXTClaimAmt") = ""
                .Item("Totamt") = ""
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)

                .Item("OprBrID") = ""
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)

                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim dr As DataRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            End If

            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Switches the page between key entry and detail entry: non-key controls get ShwNonKeyflds,
    ''' and key controls get its opposite.
    ''' </summary>
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)

        Try

            ' On a child page every parent-form hook receives False, whatever ShwNonKeyflds is.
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

            ' For example, with ShwNonKeyflds True, FnEnableCtls first enables TXTRefiId and
            ' FnEnableKeyCtls then disables it. The key field ends up enabled only when
            ' ShwNonKeyflds is False.
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)

            If IsSetFocus Then
                ' Focus goes to TXTRefiAc when non-key fields are shown; otherwise it goes to
                ' FnFocusToFirstKCtl.
                If ShwNonKeyflds Then
                    FnFocusToFirstCtl()
                Else : FnFocusToFirstKCtl()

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
    ''' The order is required: controls are copied in first so that objOMan sees the user's edits,
    ''' and evDateTime is stamped before serializing. ResValue must have at least two items: (0) is
    ''' returned to the caller and (1) is the XML reloaded into dsFlds.
    ''' </summary>
    Function FnExecuteValues()

        Try
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim ResValue() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            ' dsFlds is overwritten from the returned XML before FnExecuteTask reads evTaskName
            ' from it.
            objXmlMsg.FuncGetXMLString(ResValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnExecuteValues = ResValue(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' This takes the same path as FnExecuteValues, including the FnSetToDB call. Only the function
    ''' whose name receives ResValue(0) differs.
    ''' </summary>
    Function FnPrintValues()

        Try
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim ResValue() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(ResValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnPrintValues = ResValue(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' CtlName and EventName are passed through so objOMan can handle the event raised by that
    ''' control. The caller gets back ResValue(0).
    ''' </summary>
    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String

        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim ResValue() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)

            objXmlMsg.FuncGetXMLString(ResValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnUIEventRtnFuncs = ResValue(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' FnAssignToDataset is not called here, so objOMan receives dsFlds as it stands, apart from
    ''' the timestamp.
    ''' </summary>
    Function FnPageInitFuncs() As String

        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim ResValue() As String = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(ResValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnPageInitFuncs = ResValue(0)
            FnExecuteTask()
        Catch
            Throw
        End Try


    End Function


    ''' <summary>
    ''' Splits a "|" separated list. For example, "A|B" with FnName "FnExecuteTasks" returns
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". With FnName "" it calls FnExeCuteServerTasks
    ''' once per name and returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As [String]
        Dim StrVal As String
        Try
            ' Split on an empty string still gives one empty item, so a "" value would still
            ' produce one call. FnExecuteTask avoids this by checking for "" first.
            Dim strTasks As String() = Split(Value, "|")

            Dim count = strTasks.Length() - 1
            For i As Integer = 0 To count
                If FnName <> "" Then
                    StrVal = StrVal + FnName + "('" + strTasks(i) + "');"
                Else
                    FnExeCuteServerTasks(strTasks(i))
                End If
            Next
            Return StrVal

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads the task list returned by the last objOMan call, emits it as client script, then runs
    ''' the server half and stores the entity columns.
    ''' </summary>
    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String

        Try

            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")

            If ViewState("ScrTaskName") <> "" Then
                ' The script is registered under a different key for postbacks from IsFromPB.
                ' Page.RegisterStartupScript ignores a second script under a key already used in
                ' the response, so both keys can coexist.
                Dim StrScript As String = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", StrScript)
                Else : RegisterStartupScript("DefaultExecuteTask", StrScript)
                End If
                ' The second pass uses FnName "" and so runs server tasks instead of building
                ' script. Its return value is discarded.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "") 'To Call Server side Methods

                AsgnEntColintoStorage()
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns fixed XML pairing control names with captions, one Table element per control. The
    ''' PGCaption entry carries the page title.
    ''' </summary>
    Function FnXMLforCaption() As String


        Try

            Return "<DETAIL>" & _
                    "  <Table>" & _
                    "    <PageCtlName>RefiAc</PageCtlName>" & _
                    "    <PageCtlCaption>Account ID</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>BrID</PageCtlName>" & _
                    "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>Purpose</PageCtlName>" & _
                    "    <PageCtlCaption>Purpose</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>OprBrID</PageCtlName>" & _
                    "    <PageCtlCaption>OprBrID</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>PGCaption</PageCtlName>" & _
                    "    <PageCtlCaption>Post Dated Cheque Details</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>RefiId</PageCtlName>" & _
                    "    <PageCtlCaption>Product ID</PageCtlCaption>" & _
                    "  </Table>" & _
                  " <Table>" & _
                  "    <PageCtlName>ClaimNo</PageCtlName>" & _
                  "    <PageCtlCaption>Claim No</PageCtlCaption>" & _
                  "  </Table>" & _
                   "<Table>" & _
                "    <PageCtlName>ClaimAmt</PageCtlName>" & _
                "    <PageCtlCaption>Claim Amount</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>RevClaimAmt</PageCtlName>" & _
                "    <PageCtlCaption>Revised Claim Amount</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>ContPersn</PageCtlName>" & _
                "    <PageCtlCaption>Contact Person</PageCtlCaption>" & _
                "  </Table>" & _
                  "<Table>" & _
                   "    <PageCtlName>RevTenr</PageCtlName>" & _
                   "    <PageCtlCaption>Revised Tenure</PageCtlCaption>" & _
                   "  </Table>" & _
                    " <Table>" & _
                    "    <PageCtlName>Email</PageCtlName>" & _
                    "    <PageCtlCaption>Email</PageCtlCaption>" & _
                    "  </Table>" & _
                    " <Table>" & _
                     "    <PageCtlName>ExROI</PageCtlName>" & _
                     "    <PageCtlCaption>Existing ROI</PageCtlCaption>" & _
                     "  </Table>" & _
                      " <Table>" & _
                    "    <PageCtlName>ExTenr</PageCtlName>" & _
                    "    <PageCtlCaption>Existing Tenure</PageCtlCaption>" & _
                    "  </Table>" & _
                 "<Table>" & _
                    "    <PageCtlName>ExEMI</PageCtlName>" & _
                    "    <PageCtlCaption>Existing EMI</PageCtlCaption>" & _
                    "  </Table>" & _
                   " </DETAIL>"


        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Receives one task name per call from FnSplitTaskGrp when that function is called with an
    ''' empty FnName.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)


    End Function

    ''' <summary>
    ''' Copies the controls into dsFlds and straight back, which makes sure every table row exists
    ''' and runs FnGetOMTaskGroup before the request goes to objOMan. A result of "-1" means claim
    ''' rows came back as XML in ResValue(2).
    ''' </summary>
    Private Sub BTNClaimProcess_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNClaimProcess.ServerClick
        Try
            datagrid_claim.Visible = True

            FnAssignToDataset()

            FnRetriveFromDs()
            Dim ResValue() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNClaimProcess", "ServerClick", blnAllowOverride)
            If ResValue(0) = "-1" Then
                dsclaim = objTdll.FnXMLToDS(ResValue(2), "")
                datagrid_claim.DataSource = dsclaim
                ' The rows are kept as DataSet XML in btnHidden. The selection postback rebuilds
                ' the grid from it without calling the middle tier again, and FnAssignToDataset
                ' sends it along in TBLCONTROL.
                btnHidden.Value = dsclaim.GetXml

                datagrid_claim.DataBind()
            Else
                ' The middle tier's refusal (no account to claim, or the refinance closed) is shown.
                objXmlMsg.FuncGetXMLString(ResValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            End If
        Catch
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Repeats the BTNClaimProcess call to fetch the rows again, sending dsFlds without copying the
    ''' controls first. PageIndex is set before DataBind so that the requested page is the one
    ''' rendered.
    ''' </summary>
    Protected Sub gridclaim_PageIndexChanging(sender As Object, e As GridViewPageEventArgs)
        gridclaim.Visible = True
        gridclaim.PageIndex = e.NewPageIndex

        Dim ResValue() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNClaimProcess", "ServerClick", blnAllowOverride)
        ' Any result other than "-1" leaves gridclaim as it was, with no message shown.
        If ResValue(0) = "-1" Then
            dsclaim = objTdll.FnXMLToDS(ResValue(2), "")

            gridclaim.DataSource = dsclaim
            gridclaim.DataBind()
        End If

    End Sub

    ''' <summary>
    ''' Rebinds datagrid_claim from the XML saved in btnHidden instead of calling objOMan.
    ''' </summary>
    Protected Sub datagrid_claim_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles datagrid_claim.SelectedIndexChanged
        Dim tbl As New DataTable()

        'add the particular Colum  to the Table 
        tbl.Columns.Add("ID")
        tbl.Columns.Add("Name")
        tbl.Columns.Add("Age")

        'create a new Row 
        Dim row As DataRow = tbl.NewRow()

        'add the new Row to the DataTable 

        tbl.Rows.Add(row)
        'make the Grid Source as the claim rows kept in btnHidden 

        Dim dsSel As New DataSet()
        ' btnHidden must hold XML produced by DataSet.GetXml. An empty value makes ReadXml throw
        ' an XmlException because there is no root element.
        dsSel.ReadXml(New System.IO.StringReader(btnHidden.Value))
        datagrid_claim.DataSource = dsSel
        'DataBind 
        datagrid_claim.DataBind()

    End Sub
#Region "Methods not used currently"


#End Region

#End Region


End Class
