' Page task helpers share one round trip. The execute, print and UI-event paths copy the controls
' into dsFlds. Each path, and page init, then stamps evDateTime and serializes ColnEntVar and
' dsFlds to XML through objXmlMsg. That XML goes to objOMan, and the XML it returns is parsed back
' into the same collection and dataset. FnExecuteTask then reads evTaskName, a pipe-separated
' list, and FnSplitTaskGrp turns it into a browser startup script and a per-item server pass.
' FnXMLforCaption supplies fixed control-name-to-caption pairs.
Imports System.Data
Imports System.Collections.ObjectModel
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TTDataAccess
Partial Public Class UL_CrDetail_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Focus moves to TXTEmpNo only when that control is enabled, on a child page or not; otherwise
    ''' no focus is set.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            If IsChildPage = True Then
                If TXTEmpNo.Enabled = True Then
                    SetFocus("TXTEmpNo")
                End If
            Else
                If TXTEmpNo.Enabled = True Then
                    SetFocus("TXTEmpNo")
                End If
            End If
        Catch
            ' A bare Throw rethrows the same exception with its original stack trace, so callers
            ' see where the failure really happened.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Declared without a return type, so it returns Object holding the first element of the array
    ''' objOMan gives back.
    ''' </summary>
    Public Function FnExecuteValues()
        Dim StrOMErrorMsg() As String
        Try
            ' Control values must be copied into dsFlds before serializing, or the XML sent to
            ' objOMan carries the dataset's previous values.
            FnAssignToDataset()
            ' evDateTime is overwritten with the current timestamp formatted by
            ' Global_asax.DateFormat on every call, so each request carries a fresh time.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' FnSetToDB returns a string array: element 0 becomes this function's result and
            ' element 1 is the XML read back on the next line.
            StrOMErrorMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Reading the returned XML into ColnEntVar and dsFlds before FnExecuteTask runs means
            ' the task list it reads comes from the response, not from what was sent.
            objXmlMsg.FuncGetXMLString(StrOMErrorMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' Assigning to the function name only sets the result; execution continues, so
            ' FnExecuteTask still runs before returning.
            FnExecuteValues = StrOMErrorMsg(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same sequence as FnExecuteValues: copy controls, stamp time, FnSetToDB, read back, run
    ''' tasks.
    ''' </summary>
    Public Function FnPrintValues()
        Dim StrOMErrorMsg() As String

        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            StrOMErrorMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOMErrorMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = StrOMErrorMsg(0)
            FnExecuteTask()

        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Like FnExecuteValues, but sends the XML through FnCallFrmUIEvent together with the control
    ''' and event names that raised it.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Dim StrOMErrorMsg() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrOMErrorMsg = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOMErrorMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = StrOMErrorMsg(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Unlike the other three paths this does not call FnAssignToDataset, so the XML is built from
    ''' dsFlds as it already stands.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Dim StrOMErrorMsg() As String
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrOMErrorMsg = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrOMErrorMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = StrOMErrorMsg(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Works in two modes. With a function name it builds a script string. For example, Value "A|B"
    ''' with "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty name
    ''' it returns Nothing and instead passes each item to FnExeCuteServerTasks.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Dim varitems() As String
        Dim i As Integer
        Dim c As Integer
        Try
            ' A trailing or doubled pipe yields empty items. For example, "A|" splits into "A" and
            ' "", producing a call with an empty argument.
            varitems = Split(Value, "|")
            c = varitems.Length - 1
            For i = 0 To c
                If FnName <> "" Then
                    ' The result starts as Nothing, which & treats as an empty string, so the
                    ' first item needs no special case.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & varitems(i) & "');"
                Else
                    FnExeCuteServerTasks(varitems(i))
                End If
            Next i
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Its result is never assigned, so callers receive Nothing. IsFromPB only selects which
    ''' startup-script key is used.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Dim TaskFuncStr As String
        Try
            ' Keeping the task list in ViewState lets it travel with the page across postbacks.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' A missing ViewState entry is Nothing, which VB's late-bound comparison treats as
            ' equal to "", so no tasks means nothing runs.
            If ViewState("ScrTaskName") <> "" Then
                TaskFuncStr = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' Two distinct keys let both scripts be registered in one request. A second
                ' registration under the same key is ignored by ASP.NET.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", TaskFuncStr)
                Else
                    RegisterStartupScript("DefaultExecuteTask", TaskFuncStr)
                End If
                ' Second pass over the same list with an empty function name, sending each task to
                ' the server-side handler after the client script is registered.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                ' Reached only when a task list exists; with no tasks the entity collection is not
                ' written to storage here.
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns a fixed XML block in which each Table pairs a control name with its display caption.
    ''' "From Date" appears for both DepFrmDt and frmDt, so a caption does not identify a unique
    ''' control.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try

            FnXMLforCaption = "<DETAIL>" &
                              "  <Table>" &
                              "    <PageCtlName>Basic</PageCtlName>" &
                              "    <PageCtlCaption>Basic</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>Branch</PageCtlName>" &
                              "    <PageCtlCaption>Branch Name</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>BranchID</PageCtlName>" &
                              "    <PageCtlCaption>Branch ID</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>DepAllow</PageCtlName>" &
                              "    <PageCtlCaption>Deputation Allowance</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>DepFrmDt</PageCtlName>" &
                              "    <PageCtlCaption>From Date</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>DepTo</PageCtlName>" &
                              "    <PageCtlCaption>Deputed To</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>DepToDt</PageCtlName>" &
                              "    <PageCtlCaption>Deputed to Date</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>DeputationDetails</PageCtlName>" &
                              "    <PageCtlCaption>DeputationDetails</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>Desig</PageCtlName>" &
                              "    <PageCtlCaption>Designation</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>EmpNo</PageCtlName>" &
                              "    <PageCtlCaption>Employee No</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>frmDt</PageCtlName>" &
                              "    <PageCtlCaption>From Date</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>Grdservice</PageCtlName>" &
                              "    <PageCtlCaption>Grdservice</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>Grdtrans</PageCtlName>" &
                              "    <PageCtlCaption>Grdtrans</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>Optype</PageCtlName>" &
                              "    <PageCtlCaption>Operation Type</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>OrgNme</PageCtlName>" &
                              "    <PageCtlCaption>Name of Orgination</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>PayDran</PageCtlName>" &
                              "    <PageCtlCaption>Pay Drawn At</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>PGCaption</PageCtlName>" &
                              "    <PageCtlCaption>Career details</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>place</PageCtlName>" &
                              "    <PageCtlCaption>Place</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>position</PageCtlName>" &
                              "    <PageCtlCaption>Position Held</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>PreviousExperience</PageCtlName>" &
                              "    <PageCtlCaption>PreviousExperience</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>Prob</PageCtlName>" &
                              "    <PageCtlCaption>Probation</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>PstHld</PageCtlName>" &
                              "    <PageCtlCaption>Post Held</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>Reason</PageCtlName>" &
                              "    <PageCtlCaption>Reason For Leaving</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>SrEndDt</PageCtlName>" &
                              "    <PageCtlCaption>Service End Date</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>SrStrDt</PageCtlName>" &
                              "    <PageCtlCaption>Service Start Date</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>ToDt</PageCtlName>" &
                              "    <PageCtlCaption>To Date</PageCtlCaption>" &
                              "  </Table>" &
                              "  <Table>" &
                              "    <PageCtlName>TransferDetails</PageCtlName>" &
                              "    <PageCtlCaption>TransferDetails</PageCtlCaption>" &
                              "  </Table>" &
                              "</DETAIL>"


        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Invoked once per pipe-separated item by FnSplitTaskGrp's server pass, with that single task
    ''' name.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function


End Class
