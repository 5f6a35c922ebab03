' Moves values between the page's controls and the first row of the tables SAM_tERT, TBLCONTROL
' and TBLCONTROLDEF in the dataset dsFlds, and drives round trips to objOMan. FnAssignToDataset
' copies controls into those rows and FnRetriveFromDs copies them back; both first add a blank row
' to any empty table so that Rows(0) can be read. FnExecuteValues, FnPrintValues and
' FnUIEventRtnFuncs hold SAMSessMutex while they copy controls in and stamp evDateTime, then send
' dsFlds as XML to objOMan, load the reply back through objXmlMsg and return element 0 of the
' reply. FnPageInitFuncs follows the same path without copying controls first. Each of these then
' calls FnExecuteTask, which turns the returned task names into a client script and runs them on
' the server. FnShowNonKeyFlds switches the key and non-key control groups in opposite directions.
Imports System.Data
Imports System.Web.HttpServerUtility
Imports System.Web.HttpRequest
Imports System.Web.Httpapplicationbase
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web
Imports System.Web.Sessionstate
Imports System.Web.SessionState.HttpSessionState
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONO.OM_CustInfo

Partial Public Class UL_LON_ReVal
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Writes the current screen values into Rows(0) of SAM_tERT, TBLCONTROL and TBLCONTROLDEF, and
    ''' then gives dsFlds to ProcClearOMTaskDS. The column names used here must match the ones
    ''' FnRetriveFromDs reads, or a field will not survive a round trip through the dataset.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            Dim dr As DataRow
            Dim dr1 As DataRow
            Dim dr2 As DataRow
            Dim dr3 As DataRow
            Dim drSAM_tERT As DataRow
            Dim drTBLCONTROL As DataRow
            Dim drTBLCONTROLDEF As DataRow

            ' Rows(0) below would throw on an empty table, so a blank row is added first. A row
            ' that already exists is reused and never replaced, so only the first row carries the
            ' screen values.
            If dsFlds.Tables("SAM_tERT").Rows.Count <= 0 Then
                dr = dsFlds.Tables("SAM_tERT").NewRow
                dsFlds.Tables("SAM_tERT").Rows.Add(dr)
            End If

            'Tpl add Table fields 
            drSAM_tERT = dsFlds.Tables("SAM_tERT").Rows(0)

            ' Each value is stored as text through ToString. The same nine SAM_tERT columns are
            ' read back, in this order, in FnRetriveFromDs.
            drSAM_tERT.Item("DBrID") = DTXTBrID.Text.ToString
            drSAM_tERT.Item("BrID") = TXTBrID.Text.ToString
            drSAM_tERT.Item("DAcctID") = DTXTAcctID.Text.ToString
            drSAM_tERT.Item("AcctID") = TXTAcctID.Text.ToString
            drSAM_tERT.Item("Attachnew") = lblfilenamenew.Text.ToString
            drSAM_tERT.Item("TXTSanctDt") = TXTSanctDt.Text.ToString
            drSAM_tERT.Item("TXTSancAmt") = TXTSancAmt.Text.ToString
            drSAM_tERT.Item("TXTROI") = TXTROI.Text.ToString
            drSAM_tERT.Item("TXTRemarks") = TXTRemarks.Text.ToString
            ' Setting the local to Nothing only drops this reference; the row stays in the table
            ' with the values just set.
            drSAM_tERT = Nothing

            ' This is the same empty-table guard, applied to TBLCONTROL, which holds only OprBrID
            ' from the hidden field HDNOprBrID.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dr2 = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr2)
            End If

            drTBLCONTROL = dsFlds.Tables("TBLCONTROL").Rows(0)

            'Tbl add Table fields
            drTBLCONTROL.Item("OprBrID") = HDNOprBrID.Value.ToString

            drTBLCONTROL = Nothing

            ' This is the same guard for TBLCONTROLDEF, whose three columns mirror the hidden
            ' fields that FnClearCtls blanks.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dr1 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr1)
            End If

            drTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").Rows(0)

            'Task def Table fields
            drTBLCONTROLDEF.Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
            drTBLCONTROLDEF.Item("URL") = HDN_URL.Value.ToString
            drTBLCONTROLDEF.Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString

            drTBLCONTROLDEF = Nothing

            ' TBLOMTASK gets a row when it is empty, but no column is set here; the whole dataset
            ' is then handed to ProcClearOMTaskDS.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dr3 = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr3)
            End If

            'Task grp Table fields
            ProcClearOMTaskDS(dsFlds)

        Catch
            ' A bare Throw rethrows the caught exception with its original stack trace, so the Try
            ' blocks in this class pass every error to the caller unchanged.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reverses FnAssignToDataset. It fills the four status spans from FnRtnColValue, then fills
    ''' each control from Rows(0) of the same three tables, and finally gives dsFlds to
    ''' FnGetOMTaskGroup.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try
            ' The status spans come from FnRtnColValue rather than from dsFlds rows, so they are
            ' filled even before any row exists.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim dr As DataRow
            Dim dr1 As DataRow
            Dim dr2 As DataRow
            Dim dr3 As DataRow
            Dim drSAM_tERT As DataRow
            Dim drTBLCONTROL As DataRow
            Dim drTBLCONTROLDEF As DataRow

            ' This guard matches the one in FnAssignToDataset. A row added here holds each
            ' column's DefaultValue, which is DBNull unless the schema sets one, and every read
            ' below goes through FnChkDBNull with the type name "String" before the result reaches
            ' a Text or Value property.
            If dsFlds.Tables("SAM_tERT").Rows.Count <= 0 Then
                dr = dsFlds.Tables("SAM_tERT").NewRow
                dsFlds.Tables("SAM_tERT").Rows.Add(dr)
            End If

            drSAM_tERT = dsFlds.Tables("SAM_tERT").Rows(0)
            'Tpl Table fields
            DTXTBrID.Text = FnChkDBNull(drSAM_tERT.Item("DBrID"), "String")
            TXTBrID.Text = FnChkDBNull(drSAM_tERT.Item("BrID"), "String")
            DTXTAcctID.Text = FnChkDBNull(drSAM_tERT.Item("DAcctID"), "String")
            TXTAcctID.Text = FnChkDBNull(drSAM_tERT.Item("AcctID"), "String")
            lblfilenamenew.Text = FnChkDBNull(drSAM_tERT.Item("Attachnew"), "String")
            TXTSanctDt.Text = FnChkDBNull(drSAM_tERT.Item("TXTSanctDt"), "String")
            TXTSancAmt.Text = FnChkDBNull(drSAM_tERT.Item("TXTSancAmt"), "String")
            TXTROI.Text = FnChkDBNull(drSAM_tERT.Item("TXTROI"), "String")
            TXTRemarks.Text = FnChkDBNull(drSAM_tERT.Item("TXTRemarks"), "String")
            drSAM_tERT = Nothing

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dr2 = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr2)
            End If

            drTBLCONTROL = dsFlds.Tables("TBLCONTROL").Rows(0)
            'Tbl Table fields
            HDNOprBrID.Value = FnChkDBNull(drTBLCONTROL.Item("OprBrID"), "String")

            drTBLCONTROL = Nothing

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dr1 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr1)
            End If

            drTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            'Task def Table fields
            HDN_HDU_PK_ID.Value = FnChkDBNull(drTBLCONTROLDEF.Item("HDU_PK_ID"), "String")
            HDN_URL.Value = FnChkDBNull(drTBLCONTROLDEF.Item("URL"), "String")
            HdnDynTlBrChange.Value = FnChkDBNull(drTBLCONTROLDEF.Item("DynTlBrChange"), "String")

            drTBLCONTROLDEF = Nothing

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dr3 = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr3)
            End If

            'Task grp Table fields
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
    ''' Ctrl is typed as Object, so .Checked is resolved at run time. Only the exact string "Y"
    ''' checks the control; "y", "N", "" and Nothing all uncheck it. A control without a Checked
    ''' member raises an error, which is rethrown.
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
    ''' Blanks only the three hidden fields tied to TBLCONTROLDEF. The dataset is not touched;
    ''' FnClearDataset resets the matching columns.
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
    ''' Clears the account, attachment, sanction, rate and remarks fields. TXTBrID and DTXTBrID are
    ''' left as they are.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try
            DTXTAcctID.Text = ""
            TXTAcctID.Text = ""
            lblfilenamenew.Text = ""
            TXTSanctDt.Text = ""
            TXTSancAmt.Text = ""
            TXTROI.Text=""
            TXTRemarks.Text=""
        Catch
            Throw
        End Try
    End Function

    Public Function FnFocusToFirstCtl()
        Try
            If IsChildPage = True Then
            End If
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
    ''' TXTRemarks is the only non-key control that follows Enabled. FnShowNonKeyFlds passes it the
    ''' non-key flag.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            TXTRemarks.Enabled = Enabled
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
    ''' TXTBrID and TXTAcctID form the key group. FnShowNonKeyFlds passes them the opposite of the
    ''' non-key flag, so through that call the key fields and TXTRemarks are never enabled together.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTBrID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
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
    ''' Switches the two find controls that sit beside the key fields. Disabled is set to the
    ''' inverse of Enabled, and the CSS class is set to "find" when they are enabled or
    ''' "finddisabled" when they are not.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled
            ' The class attribute is removed before it is added again, so after each call it
            ' carries only the value that matches the latest Enabled state.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            If Enabled = True Then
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
    ''' Only the SetXml = True branch does anything: it copies one cell from Rows(0) of TableName
    ''' into Hdnxml. With SetXml False the call has no effect.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                ' The cell is converted to String when it is assigned. A DBNull cell or an empty
                ' table raises an exception, which is rethrown.
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Makes sure each table has a first row, then blanks OprBrID and the three TBLCONTROLDEF
    ''' columns and hands dsFlds to ProcClearOMTaskDS.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            Dim dr As DataRow
            Dim dr1 As DataRow
            Dim dr2 As DataRow
            Dim dr3 As DataRow
            Dim drSAM_tERT As DataRow
            Dim drTBLCONTROL As DataRow
            Dim drTBLCONTROLDEF As DataRow

            If dsFlds.Tables("SAM_tERT").Rows.Count <= 0 Then
                dr = dsFlds.Tables("SAM_tERT").NewRow
                dsFlds.Tables("SAM_tERT").Rows.Add(dr)
            End If

            'Tpl add Table fields 
            drSAM_tERT = dsFlds.Tables("SAM_tERT").Rows(0)

            ' The SAM_tERT row is only made to exist here; none of its columns is reset, so the
            ' screen values copied in earlier stay in it.
            drSAM_tERT = Nothing

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dr2 = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr2)
            End If

            drTBLCONTROL = dsFlds.Tables("TBLCONTROL").Rows(0)

            'Tbl add Table fields
            drTBLCONTROL.Item("OprBrID") = ""

            drTBLCONTROL = Nothing

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dr1 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr1)
            End If

            drTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").Rows(0)

            'Task def Table fields
            drTBLCONTROLDEF.Item("HDU_PK_ID") = ""
            drTBLCONTROLDEF.Item("URL") = ""
            drTBLCONTROLDEF.Item("DynTlBrChange") = ""

            drTBLCONTROLDEF = Nothing

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dr3 = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr3)
            End If

            'Task grp Table fields
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets which group of fields can be edited. Example: with ShwNonKeyflds = True on a page that
    ''' is not a child page, the parent non-key groups are turned on and the parent key groups off,
    ''' TXTRemarks is enabled, TXTBrID and TXTAcctID are disabled, and the find controls get
    ''' "finddisabled". Focus then goes to the first non-key control.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' On a child page all four parent-form groups are disabled whatever the flag is. Only
            ' the page's own controls follow ShwNonKeyflds.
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
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)

            ' When IsSetFocus is True, which is the default, focus goes to the group that was just
            ' enabled: non-key when ShwNonKeyflds is True, key otherwise.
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
    ''' Main save round trip. It copies controls into dsFlds and stamps evDateTime while holding
    ''' SAMSessMutex, sends the dataset to objOMan.FnSetToDB as XML, reloads the reply into dsFlds
    ''' and returns element 0 of the reply array.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            'Prereq table update, mandatory step
            SAMSessMutex.WaitOne()
            ' The inner Try/Finally releases the mutex even when FnAssignToDataset or the
            ' timestamp throws; without it, later WaitOne calls would stay blocked.
            Try
                FnAssignToDataset()
                'mandatory step for updation
                FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
                'mandatory step for updation
            Finally
                SAMSessMutex.ReleaseMutex()
            End Try
            ' The XML is built and sent after the mutex has been released. Element 1 of the reply
            ' is parsed back into ColnEntVar and dsFlds, and a reply with fewer than two elements
            ' raises IndexOutOfRangeException.
            Dim retarray() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retarray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            'Prereq table update, mandatory step
            FnExecuteValues = retarray(0)
            ' FnExecuteTask runs last, after FuncGetXMLString has updated ColnEntVar and dsFlds
            ' from the reply.
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs the same steps as FnExecuteValues, including the call to FnSetToDB, and returns element
    ''' 0 of its reply.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            'Prereq table update, mandatory step
            SAMSessMutex.WaitOne()
            ' The mutex covers only the copy into dsFlds and the timestamp; the call to objOMan
            ' runs outside it.
            Try
                FnAssignToDataset()
                'mandatory step for updation
                FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
                'mandatory step for updation
            Finally
                SAMSessMutex.ReleaseMutex()
            End Try
            Dim retarray() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retarray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            'Prereq table update, mandatory step
            FnPrintValues = retarray(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs the same locked copy and timestamp, then reports a control event to
    ''' objOMan.FnCallFrmUIEvent with CtlName and EventName, loads element 1 of the reply into
    ''' dsFlds and returns element 0 as a String.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            'Prereq table update, mandatory step
            SAMSessMutex.WaitOne()
            Try
                FnAssignToDataset()
                'mandatory step for updation
                FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
                'mandatory step for updation
            Finally
                SAMSessMutex.ReleaseMutex()
            End Try
            Dim UIEventRtnFuncs() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            ' The reply is loaded before FnExecuteTask runs, so any task names it carries are
            ' acted on in the same request.
            objXmlMsg.FuncGetXMLString(UIEventRtnFuncs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            'Prereq table update, mandatory step
            FnUIEventRtnFuncs = UIEventRtnFuncs(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other round trips, this one does not copy controls into dsFlds; only evDateTime
    ''' is stamped under the mutex before objOMan.FnInitPage receives the dataset.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            SAMSessMutex.WaitOne()
            Try
                'mandatory step for updation
                FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
                'mandatory step for updation
            Finally
                SAMSessMutex.ReleaseMutex()
            End Try
            Dim PageInitFuncs() As String = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(PageInitFuncs(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' Element 0 of the reply is returned, and element 1 has just been loaded into dsFlds.
            FnPageInitFuncs = PageInitFuncs(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits a "|"-separated list of task names. With a non-empty FnName it returns a chain of
    ''' JavaScript calls; with an empty FnName it passes each name to FnExeCuteServerTasks and
    ''' returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim arr() As String
            Dim Cnt As Integer
            Dim Cnt1 As Integer
            arr = Split(Value, "|")
            Cnt1 = arr.Length - 1
            For Cnt = 0 To Cnt1
                If FnName <> "" Then
                    ' Example: Value "A|B" with FnName "FnExecuteTasks" gives
                    ' "FnExecuteTasks('A');FnExecuteTasks('B');". Concatenation starts from the
                    ' implicit return variable, whose Nothing value acts as an empty string.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & arr(Cnt) & "');"
                Else
                    FnExeCuteServerTasks(arr(Cnt))
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads evTaskName through FnRtnColValue and keeps it in ViewState. When it is not empty, the
    ''' names are registered as a client startup script and also run on the server.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' The ViewState value is an Object, so this comparison is late-bound; a Nothing value
            ' compares equal to "" and skips all task handling.
            If ViewState("ScrTaskName") <> "" Then
                Dim ScrStr As String
                ScrStr = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' ASP.NET ignores a second startup script registered under the same key in one
                ' request. Separate keys let a call with IsFromPB = True add its script next to
                ' one from a default call.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", ScrStr)
                Else
                    RegisterStartupScript("DefaultExecuteTask", ScrStr)
                End If
                ' The second pass, with an empty FnName, runs each task name through
                ' FnExeCuteServerTasks on the server after the client script has been registered.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")

                ' AsgnEntColintoStorage runs only when there were task names, after both the
                ' client pass and the server pass.
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns a fixed XML string with a DETAIL root, in which each Table element maps a
    ''' PageCtlName to the caption shown for it. It reads no dataset or control state, so every call
    ''' returns the same text.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>" & _
                    "  <Table>" & _
                    "    <PageCtlName>AcctID</PageCtlName>" & _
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
                    "    <PageCtlName>PrdID</PageCtlName>" & _
                    "    <PageCtlCaption>Product ID</PageCtlCaption>" & _
                    "  </Table>" & _
                 " <Table>" & _
                    "    <PageCtlName>Fileno</PageCtlName>" & _
                    "    <PageCtlCaption>File Number</PageCtlCaption>" & _
                    "  </Table>" & _
                 "<Table>" & _
                    "    <PageCtlName>SancAmt</PageCtlName>" & _
                    "    <PageCtlCaption>Sanction Amount</PageCtlCaption>" & _
                    "  </Table>" & _
                      "<Table>" & _
                    "    <PageCtlName>DisbAmt</PageCtlName>" & _
                    "    <PageCtlCaption>Disbursement Amount</PageCtlCaption>" & _
                    "  </Table>" & _
                  "<Table>" & _
                    "    <PageCtlName>FDisb</PageCtlName>" & _
                    "    <PageCtlCaption>First Disbursement</PageCtlCaption>" & _
                    "  </Table>" & _
                    "<Table>" & _
                    "    <PageCtlName>Lasdisb</PageCtlName>" & _
                    "    <PageCtlCaption>Last Disbursement</PageCtlCaption>" & _
                    "  </Table>" & _
                  "<Table>" & _
                    "    <PageCtlName>Acctstat</PageCtlName>" & _
                    "    <PageCtlCaption>Account Status</PageCtlCaption>" & _
                    "  </Table>" & _
                     "<Table>" & _
                    "    <PageCtlName>Accstatnpa</PageCtlName>" & _
                    "    <PageCtlCaption>Account Status-NPA</PageCtlCaption>" & _
                    "  </Table>" & _
                      "<Table>" & _
                    "    <PageCtlName>SecID</PageCtlName>" & _
                    "    <PageCtlCaption>Sanction Amount</PageCtlCaption>" & _
                "  </Table>" & _
                    "<Table>" & _
                    "    <PageCtlName>PropID</PageCtlName>" & _
                    "    <PageCtlCaption>Loan Amount</PageCtlCaption>" & _
                    "  </Table>" & _
                    "<Table>" & _
                   "    <PageCtlName>RevPropID</PageCtlName>" & _
                   "    <PageCtlCaption>Revised Loan Amount</PageCtlCaption>" & _
                   "  </Table>" & _
                   "<Table>" & _
                   "    <PageCtlName>RevEMI</PageCtlName>" & _
                   "    <PageCtlCaption>Revised EMI</PageCtlCaption>" & _
                   "  </Table>" & _
                   "<Table>" & _
                   "    <PageCtlName>RevTenr</PageCtlName>" & _
                   "    <PageCtlCaption>Revised Tenure</PageCtlCaption>" & _
                      "  </Table>" & _
                 " <Table>" & _
                   "    <PageCtlName>RevROI</PageCtlName>" & _
                   "    <PageCtlCaption>Revised ROI</PageCtlCaption>" & _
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
                      "    <PageCtlName>RezVal</PageCtlName>" & _
                      "    <PageCtlCaption>Existing EMI</PageCtlCaption>" & _
                      "  </Table>" & _
                   "<Table>" & _
                      "    <PageCtlName>Linkaccts</PageCtlName>" & _
                      "    <PageCtlCaption>Linked Accounts</PageCtlCaption>" & _
                      "  </Table>" & _
                      "<Table>" & _
                    "    <PageCtlName>Marketval</PageCtlName>" & _
                    "    <PageCtlCaption>Market Value</PageCtlCaption>" & _
                          "  </Table>" & _
                       " <Table>" & _
                   "    <PageCtlName>Asondate</PageCtlName>" & _
                   "    <PageCtlCaption>Asondate</PageCtlCaption>" & _
                      "  </Table>" & _
                   "<Table>" & _
                   "    <PageCtlName>MarBui</PageCtlName>" & _
                   "    <PageCtlCaption>Market value Building</PageCtlCaption>" & _
                      "  </Table>" & _
                 "<Table>" & _
                   "    <PageCtlName>Totasec</PageCtlName>" & _
                   "    <PageCtlCaption>Total Securtiy</PageCtlCaption>" & _
                      "  </Table>" & _
                 "<Table>" & _
                   "    <PageCtlName>Propstat</PageCtlName>" & _
                   "    <PageCtlCaption>Property Status</PageCtlCaption>" & _
                      "  </Table>" & _
                   "<Table>" & _
                   "    <PageCtlName>Updateby</PageCtlName>" & _
                   "    <PageCtlCaption>Update By</PageCtlCaption>" & _
                      "  </Table>" & _
                   "<Table>" & _
                      "    <PageCtlName>Updateon</PageCtlName>" & _
                      "    <PageCtlCaption>Updated On</PageCtlCaption>" & _
                      "  </Table>" & _
                   "<Table>" & _
                      "    <PageCtlName>Lastupdate</PageCtlName>" & _
                      "    <PageCtlCaption>Last Updated On</PageCtlCaption>" & _
                      "  </Table>" & _
                 "<Table>" & _
                    "    <PageCtlName>LastApproval</PageCtlName>" & _
                    "    <PageCtlCaption>Last Approval</PageCtlCaption>" & _
                          "  </Table>" & _
                          "<Table>" & _
                          "    <PageCtlName>Attach</PageCtlName>" & _
                          "    <PageCtlCaption>Attach</PageCtlCaption>" & _
                          "  </Table>" & _
                     "</DETAIL>"
        Catch
            Throw
        End Try
    End Function
    
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function

    Protected Sub TXTMarketval_TextChanged(sender As Object, e As EventArgs) Handles TXTMarketval.TextChanged

    End Sub
End Class
