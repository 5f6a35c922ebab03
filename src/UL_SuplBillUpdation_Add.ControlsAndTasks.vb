' Drives a payroll-style entry page whose fields hold earnings, deductions, remarks and a key made
' of branch, employee, year, month and designation. The page switches between entering the key and
' entering the details by enabling one group of controls and disabling the other, then moves focus
' to match. The shared dataset dsFlds carries the form's values: its rows are reset here, and each
' server round trip serializes it to XML for objOMan and parses the reply back into it. Every
' round trip ends in FnExecuteTask, which reads a task list from the refreshed dataset, emits
' client script for it and runs the same tasks on the server.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Web
Imports System.Collections.Generic
Imports System.IO.File
Imports TTClasses.ComboBox
Imports TTControls.TextBox
Imports TTControls.HiddenField
Imports TTControls.DbCombo
Imports TTControls.DbCombo.TextAndValue
Imports TTControls.Label
Imports TTControls.DateControl
Imports TTControls.GridView
Imports TTControls.raTabStrip
Imports TTControls.raTabStrip.THTab
Imports TTControls.raTabStrip.TTab
Imports TTControls.CheckBox
Imports TTInclude.XMMessage
Imports WELNONO.THEMEBASE
Partial Public Class UL_SuplBillUpdation_Add
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Blanks the detail text boxes and hidden fields but leaves the key controls (TXTBranchID,
    ''' TXTEmpNo, TXTYear, CBOMonth, TXTDesig) as they are, so the entered key survives a clear.
    ''' FnClearDataset is the matching reset for dsFlds.
    ''' </summary>
    Public Function FnClearCtls()
        Try
			TTCBasic.Text=""
			TTCSpPay.Text=""
			TTCHRA.Text=""
			TTCDA.Text=""
			TTCAdhocInt.Text=""
			TTCCCA.Text=""
			TTCSplAllow.Text=""
			TTCConveyAllow.Text=""
			TTCCashAllow.Text=""
			TTCWashAllow.Text=""
			TTCDeputAllow.Text=""
			TTCHillAllow.Text=""
			TTCGradPay.Text=""
			TTCNewsAllow.Text=""
			TTCTotEar.Text=""
			TTCPf.Text=""
			TTCGrpIns.Text=""
			TTCRecDep.Text=""
			TTCVolPF.Text=""
			TTCLIC.Text=""
			TTCIncTax.Text=""
			TTCProfTAX.Text=""
			TTCFestAdv.Text=""
			TTCSSLPrin.Text=""
			TTCSSLInt.Text=""
			TTCSSLPrin2.Text=""
			TTCSSLInt2.Text=""
			TTCHBA1.Text=""
			TTCHBA2.Text=""
			TTCHBA3.Text=""
			TTCHBA4.Text=""
			TTCHBAInt.Text=""
			TTCRHFL.Text=""
			TTCVechAdv.Text=""
			TTCScrInt.Text=""
			TTCCompLoan.Text=""
			TTCQuarters.Text=""
			TTCOtherRec.Text=""
			TXTGLother1.Text=""
			TTCOtherRec2.Text=""
			TXTGLother2.Text=""
			TTCOtherRec3.Text=""
			TXTGLother3.Text=""
			TTCOtherRec4.Text=""
			TXTGLother4.Text=""
			TTCTotDedu.Text=""
			TTCNetPay.Text=""
			' These four hidden fields correspond to the TBLCONTROLDEF columns that FnClearDataset
			' blanks.
			HDN_HDU_PK_ID.Value=""
			HDN_URL.Value=""
			HdnDynTlBrChange.Value=""
			HDNDisableAll.Value=""
			TTCCompLoanInt.Text=""
			TTCCarAdv.Text=""
			TTCCarInt.Text=""
			TXTHORmrk.Text=""
			TXTBRRmrk.Text=""
        Catch ex As Exception
            ' A bare Throw re-raises the caught exception with its original stack trace, so these
            ' Try blocks only pass errors on to the caller.
            Throw
        End Try
    End Function
    Public Function FnClearParentFrmKeyCtls()
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnClearKeyCtls()
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Focus moves only when TTCBasic is enabled, so a disabled form keeps its current focus. Child
    ''' and non-child pages end up with the same result; the child branch just exits earlier.
    ''' </summary>
    Public Function FnFocusToFirstCtl()
        Try
            If IsChildPage Then
                If TTCBasic.Enabled Then
					SetFocus("TTCBasic")
				End If
                Exit Function
            End If
			If TTCBasic.Enabled Then
				SetFocus("TTCBasic")
			End If
       Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets every detail control to the same state, except the two remark boxes, which the branch
    ''' checks below then override.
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
			' The remark boxes depend on the branch: with branch "1" only TXTHORmrk follows
			' Enabled, and with any other branch only TXTBRRmrk does. For example, Enabled=True
			' and branch "5" gives TXTHORmrk disabled and TXTBRRmrk enabled, so the two are never
			' enabled together.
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
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
			' The branch ID box stays disabled in both modes, whatever the flag.
			TXTBranchID.Enabled = False
			TXTEmpNo.Enabled = Enabled
			TXTYear.Enabled = Enabled
			CBOMonth.Enabled = Enabled
			TXTDesig.Enabled = Enabled
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Only the employee finder's Disabled state follows the flag. The branch finder changes only
    ''' its CSS class, so it can look disabled without actually being disabled.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
			TTFTXTEmpNo.Disabled = Not Enabled
			' The class attribute is removed first and then set to "find" or "finddisabled"
			' according to the flag.
			TTFTXTBranchID.Attributes.Remove("Class")
			TTFTXTEmpNo.Attributes.Remove("Class")
			If Enabled Then
				TTFTXTBranchID.Attributes.Add("Class", "find")
				TTFTXTEmpNo.Attributes.Add("Class", "find")
			Else
				TTFTXTBranchID.Attributes.Add("Class", "finddisabled")
				TTFTXTEmpNo.Attributes.Add("Class", "finddisabled")
			End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only the SetXml=True path does anything: it copies the value at row 0, column CtlName of
    ''' table TableName into Hdnxml as a string. It needs that table to have at least one row.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml Then Hdnxml.Value = Ctype(dsFlds.Tables(TableName).Rows(0).Item(CtlName), String)
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Each of the three tables gets a row 0 if it has none, and that row is then reset. Amount
    ''' columns become 0 and text or key columns become "".
    ''' </summary>
    Public Function FnClearDataset()
        Try
            ' Adding a blank row when the table is empty makes the Rows(0) access below valid.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drowBusLogicCtl As DataRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drowBusLogicCtl)
            End If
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
                Dim drowBusLogicCtl As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drowBusLogicCtl)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
				.Item("HDU_PK_ID") = ""
				.Item("URL") = ""
				.Item("DynTlBrChange") = ""
				.Item("DisableAll") = ""
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drowBusLogicCtl As DataRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drowBusLogicCtl)
            End If
            ' This runs only after TBLOMTASK is sure to have a row.
            ProcClearOMTaskDS(dsFlds)
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Switches between key mode and detail mode. For example, ShwNonKeyflds=True enables the
    ''' detail controls, disables the key controls and focuses TTCBasic; False does the reverse and
    ''' focuses TXTEmpNo.
    ''' </summary>
    Public Function FnShowNonKeyFlds(Optional ByVal ShwNonKeyflds As Boolean = True, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' On a child page every parent-frame group is disabled whatever the mode. Otherwise
            ' the parent's detail groups follow the flag and its key groups take the opposite.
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
            If IsSetFocus Then
                If ShwNonKeyflds Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Works the same way as FnFocusToFirstCtl, but for the first key field, and again only when
    ''' that field is enabled.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            If IsChildPage Then
                If TXTEmpNo.Enabled Then
					SetFocus("TXTEmpNo")
				End If
                Exit Function
            End If
			If TXTEmpNo.Enabled Then
				SetFocus("TXTEmpNo")
			End If
        Catch ex As Exception
           Throw
        End Try
    End Function

    ''' <summary>
    ''' The order of steps matters. Control values are copied into dsFlds and stamped with
    ''' evDateTime, the dataset is serialized and sent through FnSetToDB, and element 1 of the reply
    ''' is parsed back into dsFlds. Element 0 of the reply is returned. FnExecuteTask comes last
    ''' because it reads evTaskName from the refreshed dataset.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            FnAssignToDataset()
			FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' This declares a two-slot array (indices 0 and 1), which the assignment below
            ' replaces with the array that objOMan returns.
            Dim StrXMLRtnMsg(1) As String
            StrXMLRtnMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrXMLRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = StrXMLRtnMsg(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Follows exactly the same steps and makes the same FnSetToDB call as FnExecuteValues.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            FnAssignToDataset()
			FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrXMLRtnMsg(1) As String
            StrXMLRtnMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrXMLRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = StrXMLRtnMsg(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Like FnExecuteValues, but sends the control and event names to FnCallFrmUIEvent and casts
    ''' the reply to a string array before reading its two elements.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
			FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrXMLRtnMsg(1) As String
            StrXMLRtnMsg = CType(objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride), String())
            objXmlMsg.FuncGetXMLString(StrXMLRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = StrXMLRtnMsg(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' FnAssignToDataset is not called here, so FnInitPage receives dsFlds as it is currently held,
    ''' not as the controls show it.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
			FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrXMLRtnMsg(1) As String
            StrXMLRtnMsg = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrXMLRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = StrXMLRtnMsg(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits Value on "|". With a function name it builds one script call per piece, so "A|B" with
    ''' "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty name it
    ''' runs each piece through FnExeCuteServerTasks and returns an unset string.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim i, intUbound As Integer
            Dim StrSplit(), ScrTasks As String
            StrSplit = Split(Value, "|")
            intUbound = StrSplit.Length - 1
            For i = 0 To intUbound
                If FnName <> "" Then
                    ' ScrTasks starts unassigned, and VB treats it as an empty string when it is
                    ' concatenated.
                    ScrTasks = ScrTasks & FnName & "('" & StrSplit(i) & "');"
                Else
                    FnExeCuteServerTasks(StrSplit(i))
                End If
            Next
            Return ScrTasks
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Keeps evTaskName in ViewState so it persists across postbacks. When that value is non-empty,
    ''' the tasks are sent to the browser as startup script and also run on the server.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            Dim StrExeTask As String
            If ViewState("ScrTaskName") <> "" Then
                StrExeTask = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' Postback calls and ordinary calls register under different keys, so both scripts
                ' can be registered in one request without the second being dropped as a duplicate
                ' key.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", StrExeTask)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrExeTask)
                End If
                ' The same task list now runs on the server straight away, while the registered
                ' script runs only once the page reaches the browser. After that,
                ' AsgnEntColintoStorage is called.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
