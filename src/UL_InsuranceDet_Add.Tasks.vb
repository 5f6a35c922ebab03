' Drives the page's server round trips: each public entry point stamps evDateTime, serializes
' ColnEntVar and dsFlds to XML through objXmlMsg, hands that XML to an objOMan method (FnSetToDB,
' FnCallFrmUIEvent or FnInitPage), and passes element 1 of the returned array back through
' FuncGetXMLString. Element 0 of that array becomes the entry point's return value. FnExecuteTask
' then reads evTaskName as a pipe-separated task list, emits a startup script that calls the
' client function FnExecuteTasks once per task, and hands each task to FnExeCuteServerTasks. The
' entry points share the page-level fields ColnEntVar, dsFlds, StrErrMsg, StrRtnErrMsg,
' StrDetXmlSchema and blnAllowOverride, and ViewState key ScrTaskName holds the last task list
' read. FnXMLforCaption separately returns a fixed XML table that pairs control names with display
' captions.
Partial Public Class UL_InsuranceDet_Add
    Inherits System.Web.UI.Page

    Public Function FnExecuteValues()
        Try
            Dim RtnValue As String
            ' The array is replaced by the one FnSetToDB returns, so its declared size does not
            ' limit the reply: index 0 is read as the result message and index 1 as the XML handed
            ' to FuncGetXMLString.
            Dim arrRtnMsg(2) As String
            Dim blnIsError, blnIsInfo, blnIsWarning As Boolean
            ' Runs before anything is serialized, so whatever it puts into dsFlds is already there
            ' when FuncSetXMLString builds the request XML.
            FnAssignToDataset()
            ' The timestamp is written before serialization, so the request carries the time of
            ' this call and not a value left over from an earlier round trip.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' FuncSetXMLString builds the request from ColnEntVar and dsFlds, and blnAllowOverride
            ' is passed through unchanged to FnSetToDB.
            arrRtnMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The reply XML in arrRtnMsg(1) goes back through objXmlMsg together with the same
            ' collection, dataset and schema string that were used to build the request.
            RtnValue = objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = arrRtnMsg(0)
            ' Called only after the reply has been processed, so the evTaskName it reads is the
            ' value present after this round trip.
            FnExecuteTask()
        Catch ex As Exception
            ' A bare Throw rethrows the original exception with its stack trace, so callers see
            ' the failure exactly as it arose inside the round trip.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Follows the same steps as FnExecuteValues, including the FnSetToDB call, and returns element
    ''' 0 of the reply.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            Dim RtnValue As String
            Dim arrRtnMsg(2) As String
            Dim blnIsError, blnIsInfo, blnIsWarning As Boolean
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Sends the same kind of request as FnExecuteValues; nothing in this method marks the
            ' call as a print.
            arrRtnMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            RtnValue = objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = arrRtnMsg(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Event variant of the round trip: CtlName and EventName travel with the XML, so objOMan can
    ''' react to the specific control and event that raised the call.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            Dim RtnValue As String
            Dim arrRtnMsg(2) As String
            Dim blnIsError, blnIsInfo, blnIsWarning As Boolean
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' FnCallFrmUIEvent receives the same serialized state as the save path, plus the
            ' control and event names ahead of blnAllowOverride.
            arrRtnMsg = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            RtnValue = objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = arrRtnMsg(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Page-initialization variant; unlike the other entry points it does not call
    ''' FnAssignToDataset, so the request is built from ColnEntVar and dsFlds exactly as they
    ''' already stand.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            Dim arrRtnMsg(2) As String
            Dim blnIsError, blnIsInfo, blnIsWarning As Boolean
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' FnInitPage receives only the XML and blnAllowOverride.
            arrRtnMsg = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The result of FuncGetXMLString is discarded here; only whatever the call does with
            ' the reply XML takes effect.
            objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = arrRtnMsg(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Works in two modes chosen by FnName: with a name it returns script text that calls that
    ''' function once per task, and with an empty name it returns nothing useful and instead calls
    ''' FnExeCuteServerTasks once per task.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            ' Split on "|" always yields at least one element, so a value with no pipe is treated
            ' as a single task.
            Dim arrFnTask() As String = Split(Value, "|")
            Dim iTasks As Integer
            Dim intLoop As Integer
            Dim sFnGrp As String
            ' Upper bound of the loop; for "A|B|C" Length is 3, so intLoop runs from 0 to 2.
            iTasks = arrFnTask.Length - 1
            For intLoop = 0 To iTasks
                If FnName <> "" Then
                    ' For Value "A|B" and FnName "FnExecuteTasks", the result is
                    ' "FnExecuteTasks('A');FnExecuteTasks('B');". The + operator treats the unset
                    ' sFnGrp as an empty string on the first pass.
                    sFnGrp = sFnGrp + FnName + "('" + arrFnTask(intLoop) + "');"
                Else
                    ' Server-side mode: each task name goes to FnExeCuteServerTasks in the order
                    ' it appears in the list.
                    FnExeCuteServerTasks(arrFnTask(intLoop))
                End If
            Next
            Return sFnGrp
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' IsFromPB only selects the script registration key. Both paths split the same task list and
    ''' then call AsgnEntColintoStorage.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ' The task list is kept in ViewState, so it also travels with the page's view state.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' Nothing in ViewState compares equal to "" in Visual Basic, so a missing or empty
            ' evTaskName skips the whole block.
            If ViewState("ScrTaskName") <> "" Then
                Dim sStr As String
                ' Wraps the generated calls in one script block, so every client task runs from a
                ' single startup script.
                sStr = "<SCRIPT language='javascript'>" + FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") + "</SCRIPT>"
                If IsFromPB = False Then
                    ' RegisterStartupScript adds one script per key per request, so a second call
                    ' under "ExecuteTask" in the same request is ignored, while
                    ' "DefaultExecuteTask" gives the IsFromPB path its own slot.
                    RegisterStartupScript("ExecuteTask", sStr)
                Else
                    RegisterStartupScript("DefaultExecuteTask", sStr)
                End If
                ' Second pass over the same list with an empty function name, so each task is also
                ' handed to FnExeCuteServerTasks after the client script is registered.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnXMLforCaption() As String
        Try
            ' Built by concatenation; the differing whitespace between elements sits outside
            ' element text. Each Table pairs a PageCtlName with the caption shown for it, and
            ' several captions differ from their control names, for example DBO is shown as DOB
            ' and PGCaption as the page title.
            Return "<DETAIL>" & _
                               "  <Table>" & _
                               "    <PageCtlName>FileNumber</PageCtlName>" & _
                               "    <PageCtlCaption>FileNumber</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>AgentName</PageCtlName>" & _
                               "    <PageCtlCaption>Agent Name</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>AgentStatus</PageCtlName>" & _
                               "    <PageCtlCaption>Agent Status</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>BrID</PageCtlName>" & _
                               "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>JoinDate</PageCtlName>" & _
                               "    <PageCtlCaption>Join Date</PageCtlCaption>" & _
                               "  </Table>" & _
                               " <Table>" & _
                               "    <PageCtlName>ExpiryDate</PageCtlName>" & _
                               "    <PageCtlCaption>ExpiryDate</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>PGCaption</PageCtlName>" & _
                               "    <PageCtlCaption>DSAgent Account Creation</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>TDSLimit</PageCtlName>" & _
                               "    <PageCtlCaption>TDSLimit</PageCtlCaption>" & _
                               "  </Table>" & _
                               "  <Table>" & _
                               "    <PageCtlName>TDSRate</PageCtlName>" & _
                               "    <PageCtlCaption>TDSRate</PageCtlCaption>" & _
                               "  </Table>" & _
                                "<Table>" & _
                                "    <PageCtlName>DBO</PageCtlName>" & _
                                "    <PageCtlCaption>DOB</PageCtlCaption>" & _
                                "  </Table>" & _
                                "<Table>" & _
                                "    <PageCtlName>PAN</PageCtlName>" & _
                                "    <PageCtlCaption>PAN</PageCtlCaption>" & _
                                "  </Table>" & _
                             " <Table>" & _
                             "    <PageCtlName>Addr1</PageCtlName>" & _
                             "    <PageCtlCaption>Addr1</PageCtlCaption>" & _
                             "  </Table>" & _
                             "  <Table>" & _
                             "    <PageCtlName>Addr2</PageCtlName>" & _
                             "    <PageCtlCaption>Addr2</PageCtlCaption>" & _
                             "  </Table>" & _
                              " <Table>" & _
                             "    <PageCtlName>Addr3</PageCtlName>" & _
                             "    <PageCtlCaption>Addr3</PageCtlCaption>" & _
                             "  </Table>" & _
                              "<Table>" & _
                              "    <PageCtlName>FYR1</PageCtlName>" & _
                              "    <PageCtlCaption>FYR2012</PageCtlCaption>" & _
                              "  </Table>" & _
                              "<Table>" & _
                              "    <PageCtlName>FYR2</PageCtlName>" & _
                              "    <PageCtlCaption>FYR2011</PageCtlCaption>" & _
                              "  </Table>" & _
                              "<Table>" & _
                              "    <PageCtlName>FYR3</PageCtlName>" & _
                              "    <PageCtlCaption>FYR2010</PageCtlCaption>" & _
                              "  </Table>" & _
                               " <Table>" & _
                               "    <PageCtlName>FYR4</PageCtlName>" & _
                               "    <PageCtlCaption>FYRCanvas2012</PageCtlCaption>" & _
                               "  </Table>" & _
                               " <Table>" & _
                               "    <PageCtlName>FYR5</PageCtlName>" & _
                               "    <PageCtlCaption>FYRCanvas2011</PageCtlCaption>" & _
                               "  </Table>" & _
                               " <Table>" & _
                               "    <PageCtlName>FYR6</PageCtlName>" & _
                               "    <PageCtlCaption>FYRCanvas2010</PageCtlCaption>" & _
                               "  </Table>" & _
                               "<Table>" & _
                               "    <PageCtlName>LBRID</PageCtlName>" & _
                               "    <PageCtlCaption>LBRID</PageCtlCaption>" & _
                               "  </Table>" & _
                               "             <Table>" & _
                               "    <PageCtlName>DSADet</PageCtlName>" & _
                               "    <PageCtlCaption>GRDDSADetl</PageCtlCaption>" & _
                               "  </Table>" & _
                              " <Table>" & _
                              "    <PageCtlName>ConstiCode</PageCtlName>" & _
                              "    <PageCtlCaption>Consticode</PageCtlCaption>" & _
                              "  </Table>" & _
                              "<Table>" & _
                              "    <PageCtlName>LFName</PageCtlName>" & _
                              "    <PageCtlCaption>LFName</PageCtlCaption>" & _
                              "  </Table>" & _
                              "<Table>" & _
                              "    <PageCtlName>City</PageCtlName>" & _
                              "    <PageCtlCaption>City</PageCtlCaption>" & _
                              "  </Table>" & _
                               " <Table>" & _
                               "    <PageCtlName>State</PageCtlName>" & _
                               "    <PageCtlCaption>State</PageCtlCaption>" & _
                               "  </Table>" & _
                               "<Table>" & _
                               "    <PageCtlName>Pincode</PageCtlName>" & _
                               "    <PageCtlCaption>Pincode</PageCtlCaption>" & _
                               "  </Table>" & _
                               "<Table>" & _
                               "    <PageCtlName>Mobile</PageCtlName>" & _
                               "    <PageCtlCaption>Mobile</PageCtlCaption>" & _
                               "  </Table>" & _
                               "<Table>" & _
                               "    <PageCtlName>Fax</PageCtlName>" & _
                               "    <PageCtlCaption>Fax</PageCtlCaption>" & _
                               "  </Table>" & _
                               "<Table>" & _
                               "    <PageCtlName>Email</PageCtlName>" & _
                               "    <PageCtlCaption>Email</PageCtlCaption>" & _
                               "  </Table>" & _
                               "<Table>" & _
                               "    <PageCtlName>Bank</PageCtlName>" & _
                               "    <PageCtlCaption>Bank</PageCtlCaption>" & _
                               "  </Table>" & _
                               " <Table>" & _
                               "    <PageCtlName>Account</PageCtlName>" & _
                               "    <PageCtlCaption>Account</PageCtlCaption>" & _
                               "  </Table>" & _
                               "<Table>" & _
                               "    <PageCtlName>Residential</PageCtlName>" & _
                               "    <PageCtlCaption>Residential</PageCtlCaption>" & _
                               "  </Table>" & _
                                 "  <Table>" & _
                               "    <PageCtlName>ProofID</PageCtlName>" & _
                               "    <PageCtlCaption>ProofID</PageCtlCaption>" & _
                               "  </Table>" & _
                               "     </DETAIL>"
        Catch ex As Exception
            Throw
        End Try
    End Function      'Xml for caption

    ''' <summary>
    ''' Receives one task name at a time from FnSplitTaskGrp when it is called with an empty
    ''' function name.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function
End Class
