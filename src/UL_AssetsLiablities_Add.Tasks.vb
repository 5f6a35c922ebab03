' Sends the page's field data on a round trip through objOMan and turns any task names that come
' back into client script. The print, UI-event and page-init entry points each stamp evDateTime
' and build an XML string from ColnEntVar and dsFlds with objXmlMsg. Each passes that string to
' objOMan, reads element 1 of the returned array back into the same collections, and returns
' element 0. Each then calls FnExecuteTask, which reads evTaskName from the refreshed data. The
' class also supplies caption XML for the page controls and copies parent-screen details into
' objOMan when the page is a child.
Partial Public Class UL_AssetsLiablities_Add
    Inherits System.Web.UI.Page

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Print Functions

    Function FnPrintValues() 'OM Integration
        Dim ObjReturn
        Try

            ' FnAssignToDataset runs first here and in FnUIEventRtnFuncs, but not in
            ' FnPageInitFuncs.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False) 'OM Integration
            'Call OM which will return an array of string after updation of data to DB
            Dim aryRtnVals As String()
            ' The returned array needs at least two elements: index 1 holds the reply XML and
            ' index 0 the result. blnAllowOverride is passed as a string here but as a Boolean in
            ' the other two calls.
            aryRtnVals = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CStr(blnAllowOverride))
            ' This parse must come before FnExecuteTask, so that evTaskName is read from the reply
            ' and not from the request.
            objXmlMsg.FuncGetXMLString(aryRtnVals(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ObjReturn = aryRtnVals(0)
            FnExecuteTask()

        Catch
            ' A bare Throw rethrows the original exception with its stack intact. ObjReturn has no
            ' declared type, so the function returns Object.
            Throw
        End Try
        Return ObjReturn

    End Function

    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Dim strReturn As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False) 'OM Integration
            Dim aryRtnVals As String()
            ' CtlName and EventName tell the object manager which control raised which event. The
            ' result is cast because this call's return is not typed as String().
            aryRtnVals = CType(objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride), String())
            objXmlMsg.FuncGetXMLString(aryRtnVals(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            strReturn = aryRtnVals(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
        Return strReturn
    End Function

    Function FnPageInitFuncs() As String
        Dim strReturn As String
        Try

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False) 'OM Integration
            Dim aryRtnVals As String()
            ' Page init skips FnAssignToDataset, so the XML is built from whatever dsFlds already
            ' holds.
            aryRtnVals = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(aryRtnVals(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            strReturn = aryRtnVals(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
        Return strReturn
    End Function

    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Dim aryValues() As String
        Dim intCnt As Integer
        Dim intLen As Integer
        Dim Task As String
        Try
            ' With FnName "FnExecuteTasks", a Value of "A|B" yields
            ' "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty FnName, each piece goes to
            ' FnExeCuteServerTasks instead and Task stays Nothing.
            aryValues = Split(Value, "|")
            intLen = aryValues.Length - 1
            For intCnt = 0 To intLen
                If FnName <> "" Then
                    Task = Task + FnName + "('" + aryValues(intCnt) + "');"
                Else
                    FnExeCuteServerTasks((aryValues(intCnt)))
                End If
            Next
            Return Task
        Catch
            Throw
        End Try
    End Function

    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Dim strScript As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' Script is built only when evTaskName is non-empty. Keeping it in ViewState lets it
            ' carry across postbacks.
            If ViewState("ScrTaskName") <> "" Then
                strScript = "<SCRIPT language='javascript'>" + FnSplitTaskGrp(CStr(ViewState("ScrTaskName")), "FnExecuteTasks") + "</SCRIPT>"
                ' The two keys let a call with IsFromPB and an ordinary call both register script
                ' in the same request. ASP.NET ignores a second startup script registered under an
                ' existing key.
                If Not IsFromPB = True Then
                    Page.RegisterStartupScript("ExecuteTask", strScript)
                Else
                    Page.RegisterStartupScript("DefaultExecuteTask", strScript)
                End If
                ' A second pass over the same task list with an empty function name sends each
                ' task to the server-side handler.
                FnSplitTaskGrp(CStr(ViewState("ScrTaskName")), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnXMLforCaption() As String
        Dim strPageCtlCaptions As String
        Try

            ' Each Table element pairs a control name with its display caption, so the string
            ' reads as one table with PageCtlName and PageCtlCaption columns. A new control needs
            ' its own Table element here.
            strPageCtlCaptions = "<DETAIL>  <Table>    <PageCtlName>AcquiredOn</PageCtlName>    <PageCtlCaption>Acquired On</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AssetID</PageCtlName>    <PageCtlCaption>Reference Number</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AssetManfact</PageCtlName>    <PageCtlCaption>Manfacturer</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AssetModel</PageCtlName>    <PageCtlCaption>Model</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AssetSubType</PageCtlName>    <PageCtlCaption>SubType</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AssetType</PageCtlName>    <PageCtlCaption>Type</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AssetVal</PageCtlName>    <PageCtlCaption>Total Value</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AsstLiab</PageCtlName>    <PageCtlCaption>AsstLiab</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BusnsDt</PageCtlName>    <PageCtlCaption>Business Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusID</PageCtlName>    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>NoofItems</PageCtlName>    <PageCtlCaption>Number of Items</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>OprBrID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Assets and Liabilities</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PresentVal</PageCtlName>    <PageCtlCaption>Present Value</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Remarks</PageCtlName>    <PageCtlCaption>Remarks</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TypeHdn</PageCtlName>    <PageCtlCaption>TypeHdn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Types</PageCtlName>    <PageCtlCaption>Assets and Liabilities</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ValidFrom</PageCtlName>    <PageCtlCaption>Valid From</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ValidTo</PageCtlName>    <PageCtlCaption>Valid To</PageCtlCaption>  </Table>  <Table>    <PageCtlName>valuedDt</PageCtlName>    <PageCtlCaption>Valued Date</PageCtlCaption>  </Table></DETAIL>"
            Return strPageCtlCaptions
        Catch
            Throw
        End Try
    End Function

    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function

    Private Function FnAsgnPrntValToOMProp()
        Dim intCnt As Integer
        Dim intLen As Integer
        Dim arySrcFlds() As String
        Dim dsPrntFlds As DataSet
        Try
            If IsChildPage = True Then
                ' PrntIDs holds pipe-separated parent IDs. For "M1|S1", ParentMnuId becomes M1 and
                ' ParentScrId becomes S1, and the parent dataset is read from Session("S1DsFlds").
                ' Elements after index 1 are ignored. With a single element, only the menu ID is
                ' set.
                arySrcFlds = FnSplit(CStr(Session("PrntIDs")), "|")
                intLen = arySrcFlds.Length - 1
                For intCnt = 0 To intLen
                    Select Case intCnt
                        Case 0 : objOMan.ParentMnuId = arySrcFlds(0)
                        ' If no dataset is stored under that key, GetXml is called on Nothing and
                        ' the resulting exception is rethrown to the caller.
                        Case 1 : objOMan.ParentScrId = arySrcFlds(1) : dsPrntFlds = CType(Session(arySrcFlds(1) + "DsFlds"), DataSet) : objOMan.ParentXML = dsPrntFlds.GetXml()
                    End Select
                Next
            End If
        Catch
            Throw
        End Try
    End Function

End Class
