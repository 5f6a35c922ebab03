' Moves a transfer-details entry page's data between its controls, the dsFlds dataset and the
' objOMan back end. FnClearDataset makes sure each control table has a first row and blanks it.
' The submit, print, UI-event and page-init functions follow the same cycle: stamp evDateTime,
' serialise dsFlds to XML, send it to objOMan, load the reply's XML back into dsFlds and return
' the reply's first element. Each cycle ends in FnExecuteTask, which reads evTaskName from the
' refreshed dataset and registers a client script that calls FnExecuteTasks once for each
' pipe-separated task name.
Option Strict Off
Option Explicit On
Imports WELNONOFRW.FRW

Partial Public Class UL_TransferDetl_Add
    Inherits System.Web.UI.Page

#Region "Functions for Use by UI Pages"
    ''' <summary>
    ''' Only row 0 of each table is reset and other rows are left as they are. OldBasic, NewBasic
    ''' and Grdtransfer_GridRecCnt get 0, while every other field gets an empty string.
    ''' </summary>
    Function FnClearDataset() As Object
        Try
            Dim drNewRow As DataRow
            ' An empty table gets a new row first, because Rows(0) in the With block below would
            ' otherwise fail.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drNewRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drNewRow)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("DEmpNo") = ""
                .Item("EmpNo") = ""
                .Item("DOldBrID") = ""
                .Item("OldBrID") = ""
                .Item("DDesig") = ""
                .Item("Desig") = ""
                .Item("OldBasic") = 0
                .Item("OldHra") = ""
                .Item("OldScal") = ""
                .Item("Grdtransfer_GrdXml") = ""
                .Item("Grdtransfer_TotXml") = ""
                .Item("Grdtransfer_DelRows") = ""
                .Item("Grdtransfer_GridRecCnt") = 0
                .Item("DOptype") = ""
                .Item("Optype") = ""
                .Item("SanctionDt") = ""
                .Item("FrmDt") = ""
                .Item("ToDt") = ""
                .Item("NewBrID") = ""
                .Item("DNewDesig") = ""
                .Item("NewDesig") = ""
                .Item("DNewScal") = ""
                .Item("NewScal") = ""
                .Item("Probation") = ""
                .Item("NewHra") = ""
                .Item("NewBasic") = 0
                .Item("NewEmpno") = ""
                .Item("TransDt") = ""
                .Item("ProbExt") = ""
                .Item("Extmonth") = ""
                .Item("ProbEffDt") = ""
                .Item("RelieveDt") = ""
                .Item("WheRelieve") = ""
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drNewRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drNewRow)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            ' This row is only created here; ProcClearOMTaskDS is then given the whole dataset
            ' once the row exists.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drNewRow = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drNewRow)
            End If
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' When ShwNonKeyflds is True, non-key controls are enabled and key controls are disabled; when
    ''' it is False, the reverse happens. On a child page all four parent-form groups are disabled
    ''' whatever the flag, but the page's own controls still follow it.
    ''' </summary>
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True) As Object
        Try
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


            ' Focus goes to the first non-key control when non-key fields are shown, otherwise to
            ' the first key control, and only when IsSetFocus is True.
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
    ''' Focus moves to TXTEmpNo only when it is enabled, whether or not this is a child page,
    ''' because setting focus on a disabled control would have no effect.
    ''' </summary>
    Function FnFocusToFirstKCtl() As Object
        Try
            If IsChildPage = True Then
                If TXTEmpNo.Enabled Then
                    SetFocus("TXTEmpNo")
                End If
            Else
                If TXTEmpNo.Enabled Then
                    SetFocus("TXTEmpNo")
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Order matters here: form values must be copied into dsFlds and evDateTime stamped before
    ''' serialising, or stale data is sent. FnExecuteTask must run after the reply is loaded so that
    ''' it sees the evTaskName the back end returned.
    ''' </summary>
    Function FnExecuteValues() As Object        'This Function execute the requested task in UL
        Try
            Dim StrMsg() As String
            FnAssignToDataset()          'It is in uiclassen.dl this i called This Will assign data into DataSet 
            FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            Dim StrXMLValues As String = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            With objOMan
                StrMsg = .FnSetToDB(CStr(StrXMLValues), blnAllowOverride)
                ' Element 1 of the reply is XML that is parsed back into dsFlds using ColnEntVar
                ' and StrDetXmlSchema, and element 0 is what this function returns.
                objXmlMsg.FuncGetXMLString(StrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            End With 'This will Alowing the value into the dataset
            FnExecuteValues = StrMsg(0)
            'Return from BackEnd
            FnExecuteTask(False)         'This will Data Bind In the Page
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Uses the same steps and the same FnSetToDB call as FnExecuteValues, so it returns element 0
    ''' of the reply and then registers any returned tasks.
    ''' </summary>
    Function FnPrintValues() As Object        'This Function execute the requested task in UL
        Try
            Dim StrMsg() As String
            FnAssignToDataset()          'It is in uiclassen.dl this i called This Will assign data into DataSet 
            FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            Dim StrXMLValues As String = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            With objOMan
                StrMsg = .FnSetToDB(CStr(StrXMLValues), blnAllowOverride)
                objXmlMsg.FuncGetXMLString(StrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            End With 'This will Alowing the value into the dataset
            FnPrintValues = StrMsg(0)
            'Return from BackEnd
            FnExecuteTask(False)         'This will Data Bind In the Page
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Sends the control name and event name along with the serialised dataset, so the back end can
    ''' react to one UI event, and then loads its XML reply into dsFlds like the other cycles.
    ''' </summary>
    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            Dim StrXMLString() As String
            Dim StrXMLValues As String = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            With objOMan
                StrXMLString = .FnCallFrmUIEvent(CStr(StrXMLValues), CtlName, EventName, CBool(blnAllowOverride))
                objXmlMsg.FuncGetXMLString(StrXMLString(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            End With
            FnUIEventRtnFuncs = StrXMLString(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Unlike the other cycles, this does not call FnAssignToDataset first, so only what dsFlds
    ''' already holds is sent to FnInitPage.
    ''' </summary>
    Function FnPageInitFuncs() As String
        Try
            FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            Dim StrXMLString() As String
            Dim StrXMLValues As String = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            With objOMan
                StrXMLString = .FnInitPage(CStr(StrXMLValues), CBool(blnAllowOverride))
                objXmlMsg.FuncGetXMLString(StrXMLString(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            End With
            FnPageInitFuncs = StrXMLString(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' With a function name, each pipe-separated task becomes one call, so "A|B" with
    ''' "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty name, each
    ''' task goes to FnExeCuteServerTasks instead and strvalue is never assigned, so nothing is
    ''' returned.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim strTask() As String
            Dim I As Integer
            Dim strvalue As String
            ' Split on an empty string still yields one empty element, so the loop runs once.
            strTask = Split(Value, "|")
            For I = 0 To strTask.Length - 1
                If Not FnName = "" Then
                    strvalue = strvalue & FnName & "('" & strTask(I) & "');"
                Else
                    FnExeCuteServerTasks(strTask(I))
                End If
            Next
            Return strvalue
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The task list is kept in ViewState under "ScrTaskName" and comes from evTaskName in the
    ''' dataset. When that value is empty or missing, no script is registered and no server tasks
    ''' run.
    ''' </summary>
    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Const ScrTaskName As String = "ScrTaskName"
            ViewState(ScrTaskName) = FnRtnColValue("evTaskName")
            Dim ScrstrTask As String
            If ViewState(ScrTaskName) <> "" Then
                ScrstrTask = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState(ScrTaskName), "FnExecuteTasks") & "</SCRIPT>"
                ' Two different script keys let a call from IsFromPB and a normal call each
                ' register a block on the same response, because RegisterStartupScript adds only
                ' the first script for a given key.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", ScrstrTask)
                Else
                    RegisterStartupScript("DefaultExecuteTask", ScrstrTask)
                End If
                ' In the second pass, the empty function name makes FnSplitTaskGrp send each task
                ' to the server-side handler instead of building script text.
                FnSplitTaskGrp(ViewState(ScrTaskName), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Returns a fixed XML document with one Table element for each page control, pairing its
    ''' PageCtlName with the caption it shows. PGCaption holds the page title.
    ''' </summary>
    Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>  <Table>    <PageCtlName>Desig</PageCtlName>    <PageCtlCaption>Designation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EmpNo</PageCtlName>    <PageCtlCaption>Employee No</PageCtlCaption>  </Table>  <Table>    <PageCtlName>FrmDt</PageCtlName>    <PageCtlCaption>From Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Grdtransfer</PageCtlName>    <PageCtlCaption>Grdtransfer</PageCtlCaption>  </Table>  <Table>    <PageCtlName>NewBasic</PageCtlName>    <PageCtlCaption>New Basic</PageCtlCaption>  </Table>  <Table>    <PageCtlName>NewBrID</PageCtlName>    <PageCtlCaption>New BranchID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>NewDesig</PageCtlName>    <PageCtlCaption>New Designation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>NewHra</PageCtlName>    <PageCtlCaption>NewBranchHra(150%)</PageCtlCaption>  </Table>  <Table>    <PageCtlName>NewScal</PageCtlName>    <PageCtlCaption>New ScaleID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OldBasic</PageCtlName>    <PageCtlCaption>Current Basic</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OldBrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OldHra</PageCtlName>    <PageCtlCaption>OldBranchHRA(150%)</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OldScal</PageCtlName>    <PageCtlCaption>Old ScaleID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Optype</PageCtlName>    <PageCtlCaption>Operation Type</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Transfer Details</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Probation</PageCtlName>    <PageCtlCaption>Probation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ToDt</PageCtlName>    <PageCtlCaption>To Date</PageCtlCaption>  </Table></DETAIL>"
        Catch
            Throw
        End Try
    End Function

    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Try
        Catch
            Throw
        End Try
    End Function

#End Region


End Class
