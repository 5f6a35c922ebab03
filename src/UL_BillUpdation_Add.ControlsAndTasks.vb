' Drives a payroll bill entry page whose fields hold earnings, deductions, totals and branch and
' head-office remarks. It clears, enables and focuses those fields, and resets the matching rows
' of the shared dataset dsFlds. It switches the page between two modes: key entry (employee, year,
' month) and editing the amount fields. For each server request it copies the form into dsFlds,
' stamps evDateTime and sends the dataset as XML to objOMan, then loads the reply XML back into
' dsFlds. Task names returned in evTaskName are run twice: as client-side JavaScript calls and as
' server-side tasks.
Imports TTProcDAL
Imports System.Data
Imports System.Web

Imports Microsoft.VisualBasic
Imports System.Math

Imports TTSHARED

Partial Public Class UL_BillUpdation_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Blanks every amount, other-recovery description and remark text box, plus the four hidden
    ''' fields. The key fields (branch, employee, year, month, designation) are left as they are.
    ''' The field list parallels FnClearDataset and FnEnableCtls, so a new amount field needs adding
    ''' in all three.
    ''' </summary>
    Public Function FnClearCtls()
        Try

            TTCBasic.Text = ""
            TTCSpPay.Text = ""
            TTCHRA.Text = ""
            TTCDA.Text = ""
            TTCAdhocInt.Text = ""
            TTCCCA.Text = ""
            TTCSplAllow.Text = ""
            TTCConveyAllow.Text = ""
            TTCCashAllow.Text = ""
            TTCWashAllow.Text = ""
            TTCDeputAllow.Text = ""
            TTCHillAllow.Text = ""
            TTCGradPay.Text = ""
            TTCNewsAllow.Text = ""
            TTCTotEar.Text = ""
            TTCPf.Text = ""
            TTCGrpIns.Text = ""
            TTCRecDep.Text = ""
            TTCVolPF.Text = ""
            TTCLIC.Text = ""
            TTCIncTax.Text = ""
            TTCProfTAX.Text = ""
            TTCFestAdv.Text = ""
            TTCSSLPrin.Text = ""
            TTCSSLInt.Text = ""
            TTCSSLPrin2.Text = ""
            TTCSSLInt2.Text = ""
            TTCHBA1.Text = ""
            TTCHBA2.Text = ""
            TTCHBA3.Text = ""
            TTCHBA4.Text = ""
            TTCHBAInt.Text = ""
            TTCRHFL.Text = ""
            TTCVechAdv.Text = ""
            TTCScrInt.Text = ""
            TTCCompLoan.Text = ""
            TTCQuarters.Text = ""
            TTCOtherRec.Text = ""
            TXTGLother1.Text = ""
            TTCOtherRec2.Text = ""
            TXTGLother2.Text = ""
            TTCOtherRec3.Text = ""
            TXTGLother3.Text = ""
            TTCOtherRec4.Text = ""
            TXTGLother4.Text = ""
            TTCTotDedu.Text = ""
            TTCNetPay.Text = ""
            ' These hidden fields carry the same values as the HDU_PK_ID, URL, DynTlBrChange and
            ' DisableAll columns that FnClearDataset resets in TBLCONTROLDEF.
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
            TTCCompLoanInt.Text = ""
            TTCCarAdv.Text = ""
            TTCCarInt.Text = ""
            TXTHORmrk.Text = ""
            TXTBRRmrk.Text = ""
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

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Focus goes to the basic pay box in either page mode, but only when it is enabled. This
    ''' avoids focusing a control that FnEnableCtls has just disabled.
    ''' </summary>
    Public Function FnFocusToFirstCtl()
        Try
            If IsChildPage Then
                If TTCBasic.Enabled Then SetFocus("TTCBasic")
            Else
                If TTCBasic.Enabled Then SetFocus("TTCBasic")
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
    ''' Turns every amount and remark field on or off together. The two remark boxes are then
    ''' decided again below, so their earlier assignments are always overridden.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            TTCBasic.Enabled = Enabled
            TTCSpPay.Enabled = Enabled
            TTCHRA.Enabled = Enabled
            TTCDA.Enabled = Enabled
            TTCAdhocInt.Enabled = Enabled
            TTCCCA.Enabled = Enabled
            TTCSplAllow.Enabled = Enabled
            TTCConveyAllow.Enabled = Enabled
            TTCCashAllow.Enabled = Enabled
            TTCWashAllow.Enabled = Enabled
            TTCDeputAllow.Enabled = Enabled
            TTCHillAllow.Enabled = Enabled
            TTCGradPay.Enabled = Enabled
            TTCNewsAllow.Enabled = Enabled
            TTCTotEar.Enabled = Enabled
            TTCPf.Enabled = Enabled
            TTCGrpIns.Enabled = Enabled
            TTCRecDep.Enabled = Enabled
            TTCVolPF.Enabled = Enabled
            TTCLIC.Enabled = Enabled
            TTCIncTax.Enabled = Enabled
            TTCProfTAX.Enabled = Enabled
            TTCFestAdv.Enabled = Enabled
            TTCSSLPrin.Enabled = Enabled
            TTCSSLInt.Enabled = Enabled
            TTCSSLPrin2.Enabled = Enabled
            TTCSSLInt2.Enabled = Enabled
            TTCHBA1.Enabled = Enabled
            TTCHBA2.Enabled = Enabled
            TTCHBA3.Enabled = Enabled
            TTCHBA4.Enabled = Enabled
            TTCHBAInt.Enabled = Enabled
            TTCRHFL.Enabled = Enabled
            TTCVechAdv.Enabled = Enabled
            TTCScrInt.Enabled = Enabled
            TTCCompLoan.Enabled = Enabled
            TTCQuarters.Enabled = Enabled
            TTCOtherRec.Enabled = Enabled
            TXTGLother1.Enabled = Enabled
            TTCOtherRec2.Enabled = Enabled
            TXTGLother2.Enabled = Enabled
            TTCOtherRec3.Enabled = Enabled
            TXTGLother3.Enabled = Enabled
            TTCOtherRec4.Enabled = Enabled
            TXTGLother4.Enabled = Enabled
            TTCTotDedu.Enabled = Enabled
            TTCNetPay.Enabled = Enabled
            TTCCompLoanInt.Enabled = Enabled
            TTCCarAdv.Enabled = Enabled
            TTCCarInt.Enabled = Enabled
            TXTHORmrk.Enabled = Enabled
            TXTBRRmrk.Enabled = Enabled
            ' Branch "1" may edit only the head-office remark, and any other branch only the
            ' branch remark. For example, with Enabled True and branch "1", TXTHORmrk becomes
            ' enabled and TXTBRRmrk disabled. With branch "7" the reverse holds. With Enabled
            ' False both end up disabled.
            If TXTBranchID.Text = "1" Then
                TXTHORmrk.Enabled = Enabled

            Else
                TXTHORmrk.Enabled = False
            End If
            If TXTBranchID.Text <> "1" Then
                TXTBRRmrk.Enabled = Enabled
            Else
                TXTBRRmrk.Enabled = False
            End If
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
    ''' Key fields identify the bill being edited. FnShowNonKeyFlds passes the opposite of the flag
    ''' it gives FnEnableCtls, so key fields and amount fields are never editable at the same time.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            ' The branch ID stays read-only whatever Enabled is. It still drives the remark rule
            ' in FnEnableCtls.
            TXTBranchID.Enabled = False
            TXTEmpNo.Enabled = Enabled
            TXTYear.Enabled = Enabled
            CBOMonth.Enabled = Enabled
            TXTDesig.Enabled = Enabled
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
    ''' Switches the finder buttons next to the branch and employee fields. Only the employee finder
    ''' is truly disabled; the branch finder changes only its CSS class.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try

            TTFTXTEmpNo.Disabled = Not Enabled

            ' The old class is removed before a new one is added, so each finder ends with exactly
            ' one class: "find" when enabled, "finddisabled" otherwise.
            TTFTXTBranchID.Attributes.Remove("Class")
            TTFTXTEmpNo.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTBranchID.Attributes.Add("Class", "find")
                TTFTXTEmpNo.Attributes.Add("Class", "find")

            Else
                TTFTXTBranchID.Attributes.Add("Class", "finddisabled")
                TTFTXTEmpNo.Attributes.Add("Class", "finddisabled")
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
    ''' When SetXml is True, copies column CtlName of row 0 of table TableName into the Hdnxml
    ''' hidden field. Otherwise it does nothing. It fails if the table has no rows or lacks that
    ''' column.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)

        Try
            If SetXml Then Hdnxml.Value = dsFlds.Tables(TableName).Rows(0)(CtlName)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Resets dsFlds to a blank bill. Each of TBLCONTROL, TBLCONTROLDEF and TBLOMTASK is given a
    ''' row 0 if it has none, so later code can always address Rows(0).
    ''' </summary>
    Public Function FnClearDataset()
        Try
            Dim dr As DataRow
            Dim drCTRLDEF As DataRow
            Dim drTask As DataRow

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If
            ' Text and key columns are set to "" and amount columns to 0. The other-recovery
            ' descriptions (GLother1–4) and the remarks count as text.
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("DBranchID") = ""
                .Item("BranchID") = ""
                .Item("DEmpNo") = ""
                .Item("EmpNo") = ""
                .Item("Year") = ""
                .Item("Month") = ""
                .Item("Desig") = ""
                .Item("Basic") = 0
                .Item("SpPay") = 0
                .Item("HRA") = 0
                .Item("DA") = 0
                .Item("AdhocInt") = 0
                .Item("CCA") = 0
                .Item("SplAllow") = 0
                .Item("ConveyAllow") = 0
                .Item("CashAllow") = 0
                .Item("WashAllow") = 0
                .Item("DeputAllow") = 0
                .Item("HillAllow") = 0
                .Item("GradPay") = 0
                .Item("NewsAllow") = 0
                .Item("TotEar") = 0
                .Item("Pf") = 0
                .Item("GrpIns") = 0
                .Item("RecDep") = 0
                .Item("VolPF") = 0
                .Item("LIC") = 0
                .Item("IncTax") = 0
                .Item("ProfTAX") = 0
                .Item("FestAdv") = 0
                .Item("SSLPrin") = 0
                .Item("SSLInt") = 0
                .Item("SSLPrin2") = 0
                .Item("SSLInt2") = 0
                .Item("HBA1") = 0
                .Item("HBA2") = 0
                .Item("HBA3") = 0
                .Item("HBA4") = 0
                .Item("HBAInt") = 0
                .Item("RHFL") = 0
                .Item("VechAdv") = 0
                .Item("ScrInt") = 0
                .Item("CompLoan") = 0
                .Item("Quarters") = 0
                .Item("OtherRec") = 0
                .Item("GLother1") = ""
                .Item("OtherRec2") = 0
                .Item("GLother2") = ""
                .Item("OtherRec3") = 0
                .Item("GLother3") = ""
                .Item("OtherRec4") = 0
                .Item("GLother4") = ""
                .Item("TotDedu") = 0
                .Item("NetPay") = 0
                .Item("CompLoanInt") = 0
                .Item("CarAdv") = 0
                .Item("CarInt") = 0
                .Item("HORmrk") = ""
                .Item("BRRmrk") = ""


            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drCTRLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drCTRLDEF)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            ' TBLOMTASK gets its row here before ProcClearOMTaskDS receives the dataset, so that
            ' call always finds a row to work on.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drTask = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drTask)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Switches between key-entry mode (ShwNonKeyflds False) and edit mode (True). Amount and sub
    ''' controls follow the flag, while key and sub-key controls get its opposite.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True) As Object
        Try
            ' On a child page all parent-form controls are switched off in both modes. Otherwise
            ' they follow the same mode rule as this page's own controls.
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
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)
            ' Callers pass IsSetFocus False to toggle fields without moving the cursor. Otherwise
            ' focus goes to basic pay in edit mode, or to the employee number in key mode.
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

    ''' <summary>
    ''' Focus is set only when the employee number box is enabled. FnEnableKeyCtls always disables
    ''' the branch ID box, so the employee number is the first key field that can take it.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            If IsChildPage Then
                If TXTEmpNo.Enabled Then SetFocus("TXTEmpNo")
            Else
                If TXTEmpNo.Enabled Then SetFocus("TXTEmpNo")
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Saves the bill. It copies the form into dsFlds, stamps evDateTime in the global date format,
    ''' serialises the dataset to XML and hands it to objOMan.FnSetToDB.
    ''' </summary>
    Public Function FnExecuteValues()
        Dim strarry() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' FnSetToDB returns a string array. Element 1 is reply XML that is parsed back into
            ' dsFlds, replacing its contents with the server's values. Element 0 is returned to
            ' the caller.
            strarry = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strarry(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return strarry(0)
            strarry = Nothing
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Follows the same path as FnExecuteValues, including the call to FnSetToDB, so printing also
    ''' goes through the save path.
    ''' </summary>
    Public Function FnPrintValues()
        Dim strarry() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strarry = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strarry(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return strarry(0)
            strarry = Nothing
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sends the current form to objOMan.FnCallFrmUIEvent with the name of the control and event
    ''' that fired. The server can then recompute fields, which arrive back in dsFlds from element
    ''' 1.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Dim strarry() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strarry = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strarry(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return strarry(0)
            strarry = Nothing
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs at page initialisation. Unlike the other round trips, it does not call
    ''' FnAssignToDataset first, so dsFlds is sent as it stands rather than refreshed from the form.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Dim strarry() As String
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strarry = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strarry(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return strarry(0)
            strarry = Nothing
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits a "|"-separated list of task names. With a function name it returns one JavaScript
    ''' call per task. With an empty function name it runs each task on the server and returns
    ''' nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Dim arrString() As String
        Dim RtnFnCalls As String
        Dim intLoopCnt As Integer
        Dim LastIndex As Integer
        Dim loopcnt As Integer
        Try
            arrString = Split(Value, "|")
            LastIndex = arrString.Length - 1
            For loopcnt = 0 To LastIndex
                ' For example, Value "T1|T2" with FnName "FnExecuteTasks" gives
                ' "FnExecuteTasks('T1');FnExecuteTasks('T2');".
                If Not FnName = "" Then
                    RtnFnCalls = RtnFnCalls & FnName & "('" & arrString(loopcnt) & "');"
                Else
                    FnExeCuteServerTasks((arrString(loopcnt)))
                End If
            Next
            Return RtnFnCalls
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs the tasks the last round trip asked for in evTaskName. The name is kept in ViewState so
    ''' it survives to later postbacks.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Dim ScriptText As String
        Dim RtnFnCalls As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' An empty task value skips everything, so no script is registered and no server task
            ' runs.
            If ViewState("ScrTaskName") <> "" Then
                ScriptText = String.Concat("<SCRIPT language='javascript'>", FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks"), "</SCRIPT>")
                ' Different keys let a postback-driven call and a normal call each register their
                ' own script block. A second registration under the same key would not be added.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", ScriptText)
                Else
                    RegisterStartupScript("DefaultExecuteTask", ScriptText)
                End If
                ' The same task names are then run on the server, after the client script has been
                ' queued and before the entity columns are stored.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

End Class
