Imports System.Data
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports WELNONO.OM_CustInfo
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTDeveloper
Imports DAL_CustInfo
Partial Public Class UL_EmpLeave_Add
    Inherits System.Web.UI.Page

    'HTML Template Help Codes:
    'TTFT = TTFindText - Normal TTFindText. It can be used to find other table datas.
    'TTSFTC = TTStaticFindText - Used for Find based on Static select menus.
    'TTSFT = TTSearchFindText - Used for finding records in the same table.

    Public Function FnEnableSubKeyCtls(ByVal Enabled As [Boolean])
        Try
            'GPS
            TTFTXTLeaveID.Disabled = Not Enabled
            TTFTXTBranchID.Disabled = Not Enabled
            TTFTXTEmpNo.Disabled = Not Enabled
            CBOLevTyp.Enabled = Enabled
            'GPE
            'this portion handles the display of the TTfindtext image button
            TTFTXTLeaveID.Attributes.Remove("Class")
            TTFTXTBranchID.Attributes.Remove("Class")
            TTFTXTEmpNo.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTLeaveID.Attributes.Add("Class", "find")
                TTFTXTBranchID.Attributes.Add("Class", "find")
                TTFTXTEmpNo.Attributes.Add("Class", "find")
            Else
                TTFTXTLeaveID.Attributes.Add("Class", "finddisabled")
                TTFTXTBranchID.Attributes.Add("Class", "finddisabled")
                TTFTXTEmpNo.Attributes.Add("Class", "finddisabled")
            End If

        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As [Boolean])
        Try

        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableSubCtls(ByVal Enabled As [Boolean])
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only writes, and only when SetXml is True. The table must exist and have a row 0, otherwise
    ''' the error is rethrown.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                ' Copies one cell of row 0 into the hidden XML field.
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0)(CtlName) 'Setting the value back to Xml
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Every table gets a row 0 if it has none, because the rest of the page always indexes
    ''' Rows(0). Text columns are reset to "". EncshAmt and LevGrd_GridRecCnt are set to 0.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            Dim dr As DataRow
            ' Rows.Count is never negative, so this only adds a row when the table is empty.
            If dsFlds.Tables("SAM_tEmpLeave").Rows.Count <= 0 Then
                dr = dsFlds.Tables("SAM_tEmpLeave").NewRow()
                dsFlds.Tables("SAM_tEmpLeave").Rows.Add(dr)
            End If
            With dsFlds.Tables("SAM_tEmpLeave").Rows(0)
                .Item("DBranchID") = "" '/ GChar /
                .Item("BranchID") = "" '/ GChar /
                .Item("EmpType") = "" '/ GChar /
                .Item("DEmpNo") = "" '/ GLong /
                .Item("EmpNo") = "" '/ GLong /
                .Item("LeaveID") = "" '/ GLong /
                .Item("LevTyp") = ""
                .Item("BalDt") = ""
                .Item("BalDays") = ""
                .Item("FrmDt") = ""
                .Item("ToDt") = ""
                .Item("NoDays") = ""
                .Item("AppliDt") = ""
                .Item("SancDt") = ""
                .Item("SancBy") = "" '/ GLong /
                .Item("UnavailLev") = ""
                .Item("EncshLev") = ""
                .Item("EncshDt") = ""
                .Item("EncshAmt") = 0
                .Item("BalFrcDays") = ""
                .Item("LFCDt") = ""
                .Item("LFCDays") = ""
                .Item("NoInYrs") = ""
                .Item("SLCrdtDt") = ""
                .Item("SLCrdtEndDt") = ""
                .Item("PayTyp") = "" '/ GLong /
                .Item("Remarks") = ""
                .Item("HoldayDt") = ""
                .Item("Interday") = ""
                .Item("Prefix") = ""
                .Item("PrefixDt") = ""
                .Item("Sufix") = ""
                .Item("SufixDt") = ""
                .Item("BalnDays") = ""
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("LevGrd_GrdXml") = "" : .Item("LevGrd_TotXml") = "" : .Item("LevGrd_DelRows") = "" : .Item("LevGrd_GridRecCnt") = 0
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dr = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            End If
            ' The TBLOMTASK row is created above so ProcClearOMTaskDS has a row to clear.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Key and non-key controls are always set to opposite states. On a child page every parent
    ''' form control is disabled, whatever ShwNonKeyflds says.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            'GPS
            If IsChildPage = True Then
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
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not (ShwNonKeyflds))
            FnEnableSubKeyCtls(Not (ShwNonKeyflds))
            'GPE
            If IsSetFocus = True Then
                ' Focus follows whichever group was just enabled.
                If ShwNonKeyflds = True Then : FnFocusToFirstCtl()
                Else : FnFocusToFirstKCtl()
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnFocusToFirstKCtl()
        Try
            ' Both branches do the same thing. TXTEmpNo gets focus only while TXTBranchID is
            ' enabled.
            If IsChildPage = True Then
                If TXTBranchID.Enabled = True Then : SetFocus("TXTEmpNo")
                End If
            Else
                If TXTBranchID.Enabled = True Then : SetFocus("TXTEmpNo")
                End If
            End If
        Catch
            Throw
        End Try
    End Function

#Region "User Defined Functions in Code Behind(Reserved Functions)"

#Region "Reserved Functions"

    '-- This function triggers all the functions necessary for performing the Execute event.
    Public Function FnExecuteValues()
        Try
            FnAssignToDataset()
            'Added during BETA-I making an issue
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            'Calling all the OManagers PageExecute function
            Dim strBuilder() As String
            ' The order is fixed. FnAssignToDataset copies the controls into dsFlds, evDateTime is
            ' stamped, and then dsFlds is serialised. Element 0 of the reply is the return value.
            ' Element 1 is XML that overwrites dsFlds before the tasks are read.
            strBuilder = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strBuilder(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = strBuilder(0)
            ''Splitting the Task message if it is not empty and executing the tasks
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    '-- This function triggers all the functions necessary for performing the Print event.
    Public Function FnPrintValues()
        Try
            FnAssignToDataset()
            'Added during BETA-I making an issue
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            'Calling all the OManagers PageExecute function
            Dim strBuilder() As String
            strBuilder = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strBuilder(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = strBuilder(0)
            ''Splitting the Task message if it is not empty and executing the tasks
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    '-- This function triggers all the functions necessary for performing the Page UIEvent event.
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            'Added during BETA-I making an issue
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            'Calling all the OManagers PageExecute function
            Dim strBuilder() As String
            ' Same sequence as FnExecuteValues, but the manager is also told which control raised
            ' which event.
            strBuilder = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strBuilder(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strBuilder(0)
            ''Splitting the Task message if it is not empty and executing the tasks
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    Public Function FnPageInitFuncs() As String
        Try
            'Call the Manager from here to fill the task and message parameters
            'Added during BETA-I making an issue
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strBuilder() As String
            ' Unlike the execute paths, there is no FnAssignToDataset call here, so the manager
            ' receives dsFlds as it already stands.
            strBuilder = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strBuilder(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strBuilder(0)
            ''Splitting the Task message if it is not empty and executing the tasks
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' With a function name, each "|" token becomes one script call. For example "A|B" with
    ''' "FnExecuteTasks" returns "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty function
    ''' name nothing is built, each token is run on the server, and the result is Nothing. An empty
    ''' Value still yields one empty token.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        'This function will consist of tokens of functions seperated by "|",
        'The total no.of functions is fetched into n,(i.e length of the array)
        'Then each and every sub function along with its message is fetched 
        'and the task is executed till 'n' becomes zero
        Try
            Dim i As Integer
            Dim arrstr() As String
            Dim noOfelem As Integer
            arrstr = Split(Value, "|")
            noOfelem = arrstr.Length - 1
            For i = 0 To noOfelem
                If FnName <> "" Then
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & arrstr(i) & "');"
                Else
                    'Now we can call all the Task functions here
                    FnExeCuteServerTasks(arrstr(i))
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs the follow-up tasks the business layer returned in evTaskName. That column is read from
    ''' dsFlds, so this must run only after the reply XML has been merged back. The task string is
    ''' kept in ViewState so it is still there on the next postback. When the string is empty,
    ''' nothing is registered and storage is not updated.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            'First we have to get the value of Name of the function we have to execute,
            'There is a column evTaskName ,one more column evTaskMsg for its message
            'Consist of the name of the javascript function we call for executing the task
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            Dim strTaskstr As String
            'If this javascript function is not empty
            If ViewState("ScrTaskName") <> "" Then
                'Calling the function which splits the taskmessage and executes it
                'Previously we were generating a javascript function at server side, and then
                ' we were registering a start up script on client side to execute the javascript function
                'Now we are splitting and calling the Task Functions themselves
                strTaskstr = "<SCRIPT language='javascript'>" & _
                                        FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' Postback calls use a separate script key so their script does not collide with
                ' the normal ExecuteTask registration. A second registration under the same key in
                ' one request is ignored.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", strTaskstr)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strTaskstr)
                End If
                'This task was defined in the calling function explicitly whereas in sp's implicit tasks are executed
                'We are not generating any script file at server side now, as we are splitting and calling the task
                'functions themselves
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")

                'Asssigning the Buffer values to Storage area so that the Buffer values are seen
                'until next page execution happens.
                Call AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

    '-- This function returns the entire information about Caption of page controls
    Public Function FnXMLforCaption() As String
        '-- Returns
        '-- XML Schema.
        Try
            ' Each PageCtlName must match a field or control name used on this page. PGCaption
            ' supplies the page title. A new field needs its own entry here to get a caption.
            Return ("<DETAIL>" &
                        "  <Table>    <PageCtlName>AppliDt</PageCtlName>    <PageCtlCaption>Application Date</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>BalDays</PageCtlName>    <PageCtlCaption>Balance Days</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>BalDt</PageCtlName>    <PageCtlCaption>Balance Date</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>BalFrcDays</PageCtlName>    <PageCtlCaption>Balance Fraction Days</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>BranchID</PageCtlName>    <PageCtlCaption>BranchID</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>EmpNo</PageCtlName>    <PageCtlCaption>Employee No</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>EmpType</PageCtlName>    <PageCtlCaption>Employee Type</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>EncshAmt</PageCtlName>    <PageCtlCaption>Encashed Amount</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>EncshDt</PageCtlName>    <PageCtlCaption>Encashed Date</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>EncshLev</PageCtlName>    <PageCtlCaption>Encashed Leave</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>FrmDt</PageCtlName>    <PageCtlCaption>From Date</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>Leave</PageCtlName>    <PageCtlCaption>Leave</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>LeaveID</PageCtlName>    <PageCtlCaption>Leave ID</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>LevGrd</PageCtlName>    <PageCtlCaption>LevGrd</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>LevTyp</PageCtlName>    <PageCtlCaption>Leave Type</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>LFCDays</PageCtlName>    <PageCtlCaption>LFC Days</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>LFCDt</PageCtlName>    <PageCtlCaption>LFC Date</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>NoDays</PageCtlName>    <PageCtlCaption>No Of Days</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>NoInYrs</PageCtlName>    <PageCtlCaption>No InYears</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>PayTyp</PageCtlName>    <PageCtlCaption>Pay Type</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Employee Leave</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>Remarks</PageCtlName>    <PageCtlCaption>Remarks</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>SancBy</PageCtlName>    <PageCtlCaption>Sanctioned By</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>SancDt</PageCtlName>    <PageCtlCaption>Sanctioned Date</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>SLCrdtDt</PageCtlName>    <PageCtlCaption>SL Credit Date</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>SLCrdtEndDt</PageCtlName>    <PageCtlCaption>SL Credit End Date</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>ToDt</PageCtlName>    <PageCtlCaption>To Date</PageCtlCaption>  </Table>" &
                        "  <Table>    <PageCtlName>UnavailLev</PageCtlName>    <PageCtlCaption>Unavailed Leave</PageCtlCaption>  </Table>" &
                    "</DETAIL>")
        Catch
            Throw
        End Try
    End Function

    'Executes a single server side task of the page
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function

#End Region

    Private Sub hdnGrdRecStatus_ServerChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles hdnGrdRecStatus.ServerChange

    End Sub

    Private Sub TTDBalDt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TTDBalDt.TextChanged
        Dim dsLvCheck As DataSet
        Dim dsRateAnnlLv As DataSet = New DataSet
        Dim EmpNo As String
        Dim LevTyp As String
        Dim BalDt As String
        Dim strBuilder(2) As String
        Dim strMsgXML(2) As String
        Try
            FnAssignToDataset()
            EmpNo = CType(Me.TXTEmpNo, TextBox).Text.ToString
            LevTyp = Me.CBOLevTyp.SelectedItem().Value.ToString()
            BalDt = Me.TTDBalDt.Text.ToString
            ' Row 0 of the first returned table holds the balance days in column 0 and the
            ' fraction days in column 1.
            strBuilder = objOMan.FnLvCalculation(EmpNo, LevTyp, BalDt)
            dsRateAnnlLv = objTdll.FnXMLToDS(strBuilder(1), "")
            If dsRateAnnlLv.Tables.Count > 0 Then
                CType(Me.TXTBalDays, TextBox).Text = dsRateAnnlLv.Tables(0).Rows(0)(0)
                CType(Me.TXTBalFrcDays, TextBox).Text = dsRateAnnlLv.Tables(0).Rows(0)(1)
                ' The fraction is also kept in a hidden field so the browser can read it.
                Me.HdnFrcdays.Value = dsRateAnnlLv.Tables(0).Rows(0)(1)
                SetFocus("TTDFrmDt_TEXT")
            End If
            Dim strScript As String
            ' The second call reuses dsRateAnnlLv. Its table and row are read without a count
            ' check, so an empty reply ends in the Catch below and the warning is skipped.
            strBuilder = objOMan.FnLvCheck(EmpNo, LevTyp, BalDt)
            dsRateAnnlLv = objTdll.FnXMLToDS(strBuilder(1), "")
            If dsRateAnnlLv.Tables(0).Rows(0)(0) = "Y" Then
                strScript = "<SCRIPT language='javascript'>alert('Already Availed Three or More Occasions')</SCRIPT>"
                RegisterStartupScript("OMTask", strScript)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads the employee, leave type and balance date the same way as the balance date handler.
    ''' </summary>
    Private Sub CBOLevTyp_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBOLevTyp.SelectedIndexChanged
        Dim dsLvCheck As DataSet
        Dim EmpNo As String
        Dim LevTyp As String
        Dim BalDt As String
        Dim strBuilder(2) As String
        Dim strMsgXML(2) As String
        Dim dsRateAnnlLv As DataSet = New DataSet
        Try
            FnAssignToDataset()
            EmpNo = CType(Me.TXTEmpNo, TextBox).Text.ToString
            LevTyp = Me.CBOLevTyp.SelectedItem().Value.ToString()
            BalDt = Me.TTDBalDt.Text.ToString
            strBuilder = objOMan.FnLvCalculation(EmpNo, LevTyp, BalDt)
            dsRateAnnlLv = objTdll.FnXMLToDS(strBuilder(1), "")
            If dsRateAnnlLv.Tables.Count > 0 Then
                CType(Me.TXTBalDays, TextBox).Text = dsRateAnnlLv.Tables(0).Rows(0)(0)
                CType(Me.TXTBalFrcDays, TextBox).Text = dsRateAnnlLv.Tables(0).Rows(0)(1)
                Me.HdnFrcdays.Value = dsRateAnnlLv.Tables(0).Rows(0)(1)
                SetFocus("TTDFrmDt_TEXT")
            End If
            Dim strScript As String
            strBuilder = objOMan.FnLvCheck(EmpNo, LevTyp, BalDt)
            dsRateAnnlLv = objTdll.FnXMLToDS(strBuilder(1), "")
            If dsRateAnnlLv.Tables(0).Rows(0)(0) = "Y" Then
                strScript = "<SCRIPT language='javascript'>alert('Already Availed Three or More Occasions')</SCRIPT>"
                RegisterStartupScript("OMTask", strScript)
                SetFocus("TTDFrmDt_TEXT")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when the manager's status element is "-1". A "Y" in the first cell only warns. An
    ''' "N" warns and clears the balance date, the leave type, the branch and the employee number,
    ''' so the key has to be entered again. Any other value does nothing. Errors, including an empty
    ''' result table, are caught and dropped.
    ''' </summary>
    Private Function FnLvCheck() As Object
        Dim dsLvCheck As DataSet = New DataSet
        Dim EmpNo As String
        Dim LevTyp As String
        Dim BalDt As String
        Dim strBuilder(2) As String
        Dim strMsgXML(2) As String
        Try
            EmpNo = CType(Me.TXTEmpNo, TextBox).Text.ToString
            LevTyp = Me.CBOLevTyp.SelectedItem().Value.ToString()
            BalDt = Me.TTDBalDt.Text.ToString
            strBuilder = objOMan.FnLvCheck(EmpNo, LevTyp, BalDt)
            If strBuilder(0) = "-1" Then
                dsLvCheck = objTdll.FnXMLToDS(strBuilder(1), "")
                If dsLvCheck.Tables(0).Rows(0)(0) = "Y" Then
                    Dim strScript As String
                    strScript = "<SCRIPT language='javascript'>alert('Already Availed Three or More Occasions')</SCRIPT>"
                    ' This shares the "OMTask" key with the other alerts. If a script is already
                    ' registered under that key in the same request, this one is not shown.
                    RegisterStartupScript("OMTask", strScript)
                ElseIf dsLvCheck.Tables(0).Rows(0)(0) = "N" Then
                    Dim strScript As String
                    strScript = "<SCRIPT language='javascript'>alert('You Are Not Eligible')</SCRIPT>"
                    RegisterStartupScript("OMTask", strScript)
                    Me.TTDBalDt.Text = ""
                    Me.CBOLevTyp.ClearSelection()
                    CType(Me.TXTBranchID, TextBox).Text = ""
                    CType(Me.TXTEmpNo, TextBox).Text = ""
                End If
            End If
        Catch ex As Exception
        End Try
    End Function
End Class
