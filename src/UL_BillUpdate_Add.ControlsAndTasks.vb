' Drives a bill update page whose form has two modes: either the key fields (branch, employee,
' year, month, designation) are editable, or the earnings and deduction amount fields are. All
' data moves through the shared dataset dsFlds, which FnClearDataset resets to one blank row per
' table. The Fn*Values and event functions serialize dsFlds with ColnEntVar into XML, pass it to
' an objOMan call, and parse the XML reply back into dsFlds, overwriting it. FnExecuteTask then
' reads evTaskName, splits it on "|", and emits a startup script that calls FnExecuteTasks once
' per task before a server-side pass over the same names. FnXMLforCaption supplies the fixed
' caption XML for the page's labels.
Imports TTDateWeb.TTDateWeb
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.clsGenPB
Imports WELNONOFRW.FRW.clsGrid


Partial Public Class UL_BillUpdate_Add
    Inherits System.Web.UI.Page

#Region "Declarations"

#End Region

#Region "Enable Disable Controls"
    ''' <summary>
    ''' Switches every earnings, deduction and total amount control together. FnShowNonKeyFlds
    ''' passes ShwNonKeyflds here and the opposite value to FnEnableKeyCtls, so the amounts open
    ''' exactly when the key boxes lock.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            TTCTotEar.Enabled = Enabled
            TTCBasic.Enabled = Enabled
            TTCSpPay.Enabled = Enabled
            TTCHRA.Enabled = Enabled
            TTCDA.Enabled = Enabled
            TTCSplAllow.Enabled = Enabled
            TTCCCA.Enabled = Enabled
            TTCConveyAllow.Enabled = Enabled
            TTCCashAllow.Enabled = Enabled
            TTCWashAllow.Enabled = Enabled
            TTCDeputAllow.Enabled = Enabled
            TTCHillAllow.Enabled = Enabled
            TTCTotDedu.Enabled = Enabled
            TTCNetPay.Enabled = Enabled
            TTCFestAdv.Enabled = Enabled
            TTCLIC.Enabled = Enabled
            TTCGrpIns.Enabled = Enabled
            TTCRecDep.Enabled = Enabled
            TTCPf.Enabled = Enabled
            TTCVolPF.Enabled = Enabled
            TTCSSLPrin.Enabled = Enabled
            TTCSSLInt.Enabled = Enabled
            TTCSSLPrin2.Enabled = Enabled
            TTCSSLInt2.Enabled = Enabled
            TTCHBA1.Enabled = Enabled
            TTCHBA2.Enabled = Enabled
            TTCHBA3.Enabled = Enabled
            TTCHBA4.Enabled = Enabled
            TTCHBAInt.Enabled = Enabled
            TTCVechAdv.Enabled = Enabled
            TTCScrInt.Enabled = Enabled
            TTCQuarters.Enabled = Enabled
            TTCIncTax.Enabled = Enabled
            TTCOtherRec.Enabled = Enabled
            TTCCompLoan.Enabled = Enabled
            TTCAdhocInt.Enabled = Enabled
            TTCNewsAllow.Enabled = Enabled
            TTCProfTAX.Enabled = Enabled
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
    ''' These are the text boxes and month list that identify the record. They are enabled with Not
    ''' ShwNonKeyflds, so they are locked while amounts are being edited.
    ''' </summary>
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTBranchID.Enabled = Enabled
            TXTEmpNo.Enabled = Enabled
            TXTYear.Enabled = Enabled
            CBOMonth.Enabled = Enabled
            TXTDesig.Enabled = Enabled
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
    ''' The find buttons are HTML controls, which expose Disabled rather than Enabled, so the flag
    ''' is inverted. The CSS class is swapped at the same time, so the button looks the same as its
    ''' state: "find" when usable and "finddisabled" when not.
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBranchID.Disabled = Not Enabled
            TTFTXTEmpNo.Disabled = Not Enabled
            ' Removing the class first leaves only the single value added below, whichever branch
            ' runs.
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

#Region "Set or Get Details to Controls"
    ''' <summary>
    ''' Only the set direction does anything. It copies one cell from row 0 of the named table into
    ''' the hidden field Hdnxml, where CtlName is the column name.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                ' Row 0 must exist, as FnClearDataset ensures. A DBNull cell would fail conversion
                ' when assigned to the string Value.
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            Else
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Show Non Key Field for Creation of New Record"
    ''' <summary>
    ''' Resets the page's shared state for a new record. The rest of the page reads Rows(0)
    ''' directly, and an empty table would throw there. So each of TBLCONTROL, TBLCONTROLDEF and
    ''' TBLOMTASK first gets a row if it has none, and the existing row is reused otherwise.
    ''' </summary>
    Function FnClearDataset()
        Try
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim RowCtl As DataRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(RowCtl)
            End If
            ' Identifier and text columns are reset to "" and every amount column to 0. As a
            ' result, a serialized blank record carries zeros rather than nulls for all amounts.
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' The D-prefixed columns are cleared alongside their plain counterparts. This
                ' stops a stale value in either one from surviving into the next record.
                .Item("DBranchID") = ""
                .Item("BranchID") = ""
                .Item("DEmpNo") = ""
                .Item("EmpNo") = ""
                .Item("Year") = ""
                .Item("Month") = ""
                .Item("Desig") = ""
                .Item("TotEar") = 0
                .Item("Basic") = 0
                .Item("SpPay") = 0
                .Item("HRA") = 0
                .Item("DA") = 0
                .Item("SplAllow") = 0
                .Item("CCA") = 0
                .Item("ConveyAllow") = 0
                .Item("CashAllow") = 0
                .Item("WashAllow") = 0
                .Item("DeputAllow") = 0
                .Item("HillAllow") = 0
                .Item("TotDedu") = 0
                .Item("NetPay") = 0
                .Item("FestAdv") = 0
                .Item("LIC") = 0
                .Item("GrpIns") = 0
                .Item("RecDep") = 0
                .Item("Pf") = 0
                .Item("VolPF") = 0
                .Item("SSLPrin") = 0
                .Item("SSLInt") = 0
                .Item("SSLPrin2") = 0
                .Item("SSLInt2") = 0
                .Item("HBA1") = 0
                .Item("HBA2") = 0
                .Item("HBA3") = 0
                .Item("HBA4") = 0
                .Item("HBAInt") = 0
                .Item("VechAdv") = 0
                .Item("ScrInt") = 0
                .Item("Quarters") = 0
                .Item("IncTax") = 0
                .Item("OtherRec") = 0
                .Item("CompLoan") = 0
                .Item("GradPay") = 0
                .Item("AdhocInt") = 0
                .Item("NewsAllow") = 0
                .Item("ProfTAX") = 0
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim RowCtlDef As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(RowCtlDef)
            End If
            ' The page-definition row is blanked too, so HDU_PK_ID, URL, DynTlBrChange and
            ' DisableAll carry nothing from a previous record.
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            ' Only the row's existence is ensured here. Clearing its contents is left to
            ' ProcClearOMTaskDS.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim RowOMTask As DataRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(RowOMTask)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Applies the two-mode layout. For example, with ShwNonKeyflds True on a non-child page, the
    ''' parent frame's non-key controls open and its key controls lock. This page's amounts are then
    ''' enabled while its key boxes and find buttons are disabled, and focus goes to the first
    ''' non-key control.
    ''' </summary>
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' On a child page, every parent-frame group is disabled regardless of mode, so the
            ' parent cannot be edited while the child is in use.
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
            ' When IsSetFocus is False, the enable states still change but the focus is left where
            ' it was.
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

    ''' <summary>
    ''' Both branches behave the same. Focus moves to the branch box only when it is enabled,
    ''' whether or not this is a child page.
    ''' </summary>
    Function FnFocusToFirstKCtl()
        Try
            If IsChildPage = True Then
                If TXTBranchID.Enabled Then
                    SetFocus("TXTBranchID")
                End If
            Else
                If TXTBranchID.Enabled Then
                    SetFocus("TXTBranchID")
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Execute Code "

    ''' <summary>
    ''' Save path. It copies the controls into dsFlds, stamps evDateTime, and sends the serialized
    ''' dataset to objOMan.FnSetToDB. Element 0 of the returned array is the message handed back to
    ''' the caller, and element 1 is the XML that is parsed back into dsFlds.
    ''' </summary>
    Function FnExecuteValues()
        Try
            FnAssignToDataset()
            ' The timestamp is written before serialization, so the outgoing XML carries the
            ' current time in Global_asax.DateFormat.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrRtnMsg() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Parsing the reply overwrites dsFlds in place. Anything read from the dataset
            ' afterwards, such as evTaskName in FnExecuteTask, reflects the server's reply.
            objXmlMsg.FuncGetXMLString(StrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return StrRtnMsg(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Follows the same assign, stamp, FnSetToDB and parse sequence as FnExecuteValues, including
    ''' the call to FnSetToDB.
    ''' </summary>
    Function FnPrintValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrRtnMsg() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return StrRtnMsg(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sends the current form state together with the control name and event name to
    ''' FnCallFrmUIEvent. This lets server-side rules react to a single UI event and return an
    ''' updated dataset plus a message.
    ''' </summary>
    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrRtnMsg() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return StrRtnMsg(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other calls, this one does not run FnAssignToDataset. The dataset is sent to
    ''' FnInitPage as it stands, with only evDateTime refreshed, so control contents are not read at
    ''' initialization.
    ''' </summary>
    Function FnPageInitFuncs() As String
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrRtnMsg() As String = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return StrRtnMsg(0)
            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Has two modes chosen by FnName. With Value "A|B" and FnName "FnExecuteTasks", it returns
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". With FnName empty, it calls
    ''' FnExeCuteServerTasks("A") and then FnExeCuteServerTasks("B"), and leaves strSplitTaskCommand
    ''' unassigned, so it returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim i As Integer
            Dim strTaskGrp() As String
            Dim strSplitTaskCommand As String

            ' Each segment between pipes becomes one task, in order. Adjacent pipes would
            ' therefore yield an empty task name.
            strTaskGrp = Split(Value, "|")
            For i = 0 To strTaskGrp.Length - 1
                If FnName <> "" Then
                    strSplitTaskCommand = strSplitTaskCommand & FnName & "('" & strTaskGrp(i) & "');"
                Else
                    FnExeCuteServerTasks(strTaskGrp(i))
                End If
            Next
            Return strSplitTaskCommand
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs after a server call has refreshed dsFlds. The task list is kept in ViewState, so it
    ''' survives the postback, and nothing happens when evTaskName is empty.
    ''' </summary>
    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If ViewState("ScrTaskName") <> "" Then
                ' Each task is wrapped as FnExecuteTasks('name'); inside a script block, so the
                ' browser runs the tasks in list order once the page loads.
                Dim StrJavaScriptCode As String = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' Two registration keys are used. This matters because RegisterStartupScript
                ' ignores a second script under a key already registered in the same request, so
                ' the key choice decides which calls can coexist.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", StrJavaScriptCode)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrJavaScriptCode)
                End If
                ' After the client script is queued, the same names are passed once more to the
                ' server-side handler, and then AsgnEntColintoStorage runs.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " XML for Multi Caption "
    'Call this method for creating multicaption xml
    Function FnXMLforCaption() As String
        ' Each Table element pairs a PageCtlName with the caption text shown for it. Entries such
        ' as Earnings, Deductions and PGCaption name headings and the page title rather than input
        ' fields, and a name with no entry here gets no caption from this XML.
        Try
            Return "<DETAIL>" & _
            "  <Table>" & _
            "    <PageCtlName>Basic</PageCtlName>" & _
            "    <PageCtlCaption>Basic</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>BranchID</PageCtlName>" & _
            "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>CashAllow</PageCtlName>" & _
            "    <PageCtlCaption>Cashier Allowance</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>CCA</PageCtlName>" & _
            "    <PageCtlCaption>CCA</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>CompLoan</PageCtlName>" & _
            "    <PageCtlCaption>Computer Loan</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>ConveyAllow</PageCtlName>" & _
            "    <PageCtlCaption>Conveyance Allowance</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>DA</PageCtlName>" & _
            "    <PageCtlCaption>DA</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>Deductions</PageCtlName>" & _
            "    <PageCtlCaption>Deductions</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>DeputAllow</PageCtlName>" & _
            "    <PageCtlCaption>DeputationAllownace</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>Desig</PageCtlName>" & _
            "    <PageCtlCaption>Designation</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>Earnings</PageCtlName>" & _
            "    <PageCtlCaption>Earnings</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>EmpNo</PageCtlName>" & _
            "    <PageCtlCaption>Employee No</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>FestAdv</PageCtlName>" & _
            "    <PageCtlCaption>Festival Advance</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>GrpIns</PageCtlName>" & _
            "    <PageCtlCaption>Group  Insurance</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>HBA1</PageCtlName>" & _
            "    <PageCtlCaption>HBA1</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>HBA2</PageCtlName>" & _
            "    <PageCtlCaption>HBA2</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>HBA3</PageCtlName>" & _
            "    <PageCtlCaption>HBA3</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>HBA4</PageCtlName>" & _
            "    <PageCtlCaption>HBA4</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>HBAInt</PageCtlName>" & _
            "    <PageCtlCaption>HBA Interest</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>HillAllow</PageCtlName>" & _
            "    <PageCtlCaption>Hill Allowance</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>HRA</PageCtlName>" & _
            "    <PageCtlCaption>HRA</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>IncTax</PageCtlName>" & _
            "    <PageCtlCaption>Income Tax</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>LIC</PageCtlName>" & _
            "    <PageCtlCaption>L I C</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>Month</PageCtlName>" & _
            "    <PageCtlCaption>Month</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>NetPay</PageCtlName>" & _
            "    <PageCtlCaption>Net Pay</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>OtherRec</PageCtlName>" & _
            "    <PageCtlCaption>Other Recovery</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>Pf</PageCtlName>" & _
            "    <PageCtlCaption>Provident Fund</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>PGCaption</PageCtlName>" & _
            "    <PageCtlCaption>Bill Updation</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>Quarters</PageCtlName>" & _
            "    <PageCtlCaption>Quarters</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>RecDep</PageCtlName>" & _
            "    <PageCtlCaption>Recurring Deposit</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>ScrInt</PageCtlName>" & _
            "    <PageCtlCaption>Vechile.Interest</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>SplAllow</PageCtlName>" & _
            "    <PageCtlCaption>Special Allowance</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>SpPay</PageCtlName>" & _
            "    <PageCtlCaption>Special pay</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>SSLInt</PageCtlName>" & _
            "    <PageCtlCaption>SSL.Interest</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>SSLInt2</PageCtlName>" & _
            "    <PageCtlCaption>SSL Interest-II</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>SSLPrin</PageCtlName>" & _
            "    <PageCtlCaption>SSL.Principal</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>SSLPrin2</PageCtlName>" & _
            "    <PageCtlCaption>SSL Principal-II</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>TotDedu</PageCtlName>" & _
            "    <PageCtlCaption>Total Deductions</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>TotEar</PageCtlName>" & _
            "    <PageCtlCaption>Total Earnings</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>VechAdv</PageCtlName>" & _
            "    <PageCtlCaption>Vechile Advance</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>VolPF</PageCtlName>" & _
            "    <PageCtlCaption>Vol.Provident Fund</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>WashAllow</PageCtlName>" & _
            "    <PageCtlCaption>Washing Allowance</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
            "    <PageCtlName>Year</PageCtlName>" & _
            "    <PageCtlCaption>Year</PageCtlCaption>" & _
            "  </Table>" & _
            "</DETAIL>"
        Catch
            Throw
        End Try
    End Function
#End Region


#Region "Event Executables and other subs"
    ''' <summary>
    ''' FnSplitTaskGrp calls this once per task name during FnExecuteTask's server-side pass, in the
    ''' order the names appear in evTaskName.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function


#End Region

End Class
