' Runs the vehicle-insurance page's round trips to the server-side object manager. Each operation
' copies the form into the shared dataset dsFlds and stamps evDateTime. It then serializes dsFlds
' to XML through objXmlMsg, sends it through objOMan, and parses the returned XML back into
' dsFlds. Afterwards FnExecuteTask reads evTaskName from the refreshed data and registers a client
' script that calls FnExecuteTasks once for each "|"-separated task name. Other routines blank the
' dataset, switch the form between key and non-key entry, set focus, and supply a fixed XML list
' of field captions.
Imports System
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Services
Imports WELNONOFRW.FRW.TTXMLMessage
Imports OM_CustInfo

Partial Public Class UL_FAM_Vehinsur
    Inherits System.Web.UI.Page
#Region "Set No Entry's"
    ''' <summary>
    ''' Makes sure row 0 exists in SAM_tDSAgentMst, TBLCONTROLDEF and TBLOMTASK before writing,
    ''' because Rows(0) would throw on an empty table. Fields are set to empty strings rather than
    ''' removed, so later readers of these columns still find values. Any exception is rethrown
    ''' unchanged.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            Dim drFd As DataRow
            ' A row is added only when the table has none, so calling this again reuses the
            ' existing first row instead of growing the table.
            If dsFlds.Tables("SAM_tDSAgentMst").Rows.Count <= 0 Then
                drFd = dsFlds.Tables("SAM_tDSAgentMst").NewRow()
                dsFlds.Tables("SAM_tDSAgentMst").Rows.Add(drFd)
            End If
            With dsFlds.Tables("SAM_tDSAgentMst").Rows(0)
                .Item("BrID") = ""
                .Item("AssetID") = ""
                .Item("AssetName") = ""
                .Item("OCP") = ""
                .Item("DOFPUR") = ""
                .Item("VGN") = ""
                .Item("Chasisno") = ""
                .Item("Engineno") = ""
                .Item("Insur") = ""
                .Item("Insurfrom") = ""
                .Item("Insurto") = ""
                .Item("DOFREN") = ""
                .Item("TrBrID") = ""
                .Item("DOFTR") = ""
                .Item("Typeofvec") = ""
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drPK As DataRow
                drPK = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drPK)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drPK As DataRow
                drPK = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drPK)
            End If
            ' Runs only after the TBLOMTASK row has been ensured above; the TBLOMTASK columns are
            ' not blanked in this method itself.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' With ShwNonKeyflds True, non-key controls are enabled and the key controls are disabled;
    ''' with False it is the reverse. On a child page, all four parent-frame control groups are
    ''' disabled whatever the flag is, while this page's own controls still follow it. When
    ''' IsSetFocus is True, focus goes to the first non-key control in detail mode, or to the key
    ''' field in key mode.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            If IsChildPage Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                ' For example, ShwNonKeyflds = True on a standalone page enables the parent
                ' frame's normal and sub controls and disables its key and sub-key controls.
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not (ShwNonKeyflds))
                FnEnableParentFrmSubKeyCtls(Not (ShwNonKeyflds))
            End If
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not (ShwNonKeyflds))
            FnEnableSubKeyCtls(Not (ShwNonKeyflds))
            If IsSetFocus = True Then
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
    ''' Sets focus to TXTBrID only when it is enabled, because focusing a disabled control is
    ''' skipped. Both branches test the same control, so child and standalone pages behave the same
    ''' here.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            If IsChildPage Then

                If TXTBrID.Enabled Then
                    SetFocus("TXTBrID")
                End If
            Else
                If TXTBrID.Enabled Then
                    SetFocus("TXTBrID")
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Execute Values"
    ''' <summary>
    ''' FnAssignToDataset runs first so the outgoing XML carries the current form values. FnSetToDB
    ''' returns a string array: element 0 becomes this function's result, and element 1 is XML that
    ''' FuncGetXMLString loads back into dsFlds. FnExecuteTask must come last because it reads
    ''' evTaskName from that refreshed dataset.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim TmpArr() As String
            TmpArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(TmpArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = TmpArr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Print"
    ''' <summary>
    ''' Uses the same sequence as FnExecuteValues, including the FnSetToDB call and the task-script
    ''' step. Only the returned value's function name differs.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim TmpArr() As String
            TmpArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(TmpArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = TmpArr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Execute UI Based functions"
    ''' <summary>
    ''' Same round trip as FnExecuteValues, except that FnCallFrmUIEvent also receives the control
    ''' and event names so the object manager can act on that specific event. TmpArr(0) is passed
    ''' back to the caller.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim TmpArr() As String

            TmpArr = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(TmpArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = TmpArr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "View Mode Functions"
    ''' <summary>
    ''' Unlike the other round trips, this one skips FnAssignToDataset. The dataset is therefore
    ''' sent as it currently stands, for example as blanked by FnClearDataset, rather than with the
    ''' form's values.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim TmpArr() As String
            TmpArr = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(TmpArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = TmpArr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Script to sequentially execute Tasks "
    ''' <summary>
    ''' Splits Value on "|". With a script function name, it builds one call per part; for example,
    ''' Value "A|B" with FnName "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');".
    ''' With an empty FnName, each part is passed to FnExeCuteServerTasks instead and nothing is
    ''' accumulated. An empty Value still yields one empty part.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim CmdEventArr() As String
            Dim CmdEventArrCount As Integer
            CmdEventArr = Split(Value, "|")
            CmdEventArrCount = CmdEventArr.Length - 1
            For I As Integer = 0 To CmdEventArrCount
                If FnName <> "" Then
                    ' Builds the result by concatenating onto the function's own return variable.
                    ' That variable starts as Nothing, which concatenates as an empty string.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & CmdEventArr(I) & "');"
                Else
                    Call FnExeCuteServerTasks(CmdEventArr(I))
                End If
            Next I
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Does nothing when evTaskName is empty. Otherwise it keeps the task list in ViewState,
    ''' registers the client calls, runs the same list through FnSplitTaskGrp with no function name,
    ''' and then calls AsgnEntColintoStorage. The return value is never assigned.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            Dim StrTaskScript As String
            If ViewState("ScrTaskName") <> "" Then
                StrTaskScript = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' Postback-originated calls use a different registration key.
                ' RegisterStartupScript keeps only the first script for each key in a request, so
                ' using separate keys lets both scripts be emitted.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", StrTaskScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrTaskScript)
                End If
                Call FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                Call AsgnEntColintoStorage()
            End If

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Caption"
    ''' <summary>
    ''' Returns a constant DETAIL document in which each Table pairs a page control name with its
    ''' display caption. Nothing is read from dsFlds, so the result is the same on every call.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            FnXMLforCaption = "<DETAIL>" + _
                "  <Table>" + _
                "    <PageCtlName>BrID</PageCtlName>" + _
                "    <PageCtlCaption>Branch ID</PageCtlCaption>" + _
                "  </Table>" + _
                "  <Table>" + _
                "    <PageCtlName>AssetID</PageCtlName>" + _
                "    <PageCtlCaption>Asset ID</PageCtlCaption>" + _
                "  </Table>" + _
                "  <Table>" + _
                "    <PageCtlName>AssetName</PageCtlName>" + _
                "    <PageCtlCaption>Asset Name</PageCtlCaption>" + _
                "  </Table>" + _
                " <Table>" + _
                "    <PageCtlName>Typeofvec</PageCtlName>" + _
                "    <PageCtlCaption>Type of Vehicle</PageCtlCaption>" + _
                "  </Table>" + _
                " <Table>" + _
                "    <PageCtlName>OCP</PageCtlName>" + _
                "    <PageCtlCaption>OCP</PageCtlCaption>" + _
                "  </Table>" + _
                "  <Table>" + _
                "    <PageCtlName>DOFPUR</PageCtlName>" + _
                "    <PageCtlCaption>Date of Purchase</PageCtlCaption>" + _
                "  </Table>" + _
                " <Table>" + _
                "    <PageCtlName>VGN</PageCtlName>" + _
                "    <PageCtlCaption>Vechicle Register Number</PageCtlCaption>" + _
                "  </Table>" + _
                " <Table>" + _
                "    <PageCtlName>Chasisno</PageCtlName>" + _
                "    <PageCtlCaption>Chasis Number</PageCtlCaption>" + _
                "  </Table>" + _
                " <Table>" + _
                "    <PageCtlName>Engineno</PageCtlName>" + _
                "    <PageCtlCaption>Engine Number</PageCtlCaption>" + _
                "  </Table>" + _
                " <Table>" + _
                "    <PageCtlName>Typeofvec</PageCtlName>" + _
                "    <PageCtlCaption>Type of Vechicle</PageCtlCaption>" + _
                "  </Table>" + _
                "  <Table>" + _
                "    <PageCtlName>Insur</PageCtlName>" + _
                "    <PageCtlCaption>Name of Insurance company</PageCtlCaption>" + _
                "  </Table>" + _
                "  <Table>" + _
                "    <PageCtlName>Insurfrom</PageCtlName>" + _
                "    <PageCtlCaption>Insurance period covered from</PageCtlCaption>" + _
                "  </Table>" + _
                "<Table>" + _
                "    <PageCtlName>Insurto</PageCtlName>" + _
                "    <PageCtlCaption>Insurance period covered upto</PageCtlCaption>" + _
                "  </Table>" + _
               "<Table>" + _
                "    <PageCtlName>DOFREN</PageCtlName>" + _
                "    <PageCtlCaption>Date of Renewal</PageCtlCaption>" + _
                "  </Table>" + _
                " <Table>" + _
                "    <PageCtlName>TrBrID</PageCtlName>" + _
                "    <PageCtlCaption>Transfer Branch</PageCtlCaption>" + _
                "  </Table>" + _
                " <Table>" + _
                "    <PageCtlName>DOFTR</PageCtlName>" + _
                "    <PageCtlCaption>Date of Transfer</PageCtlCaption>" + _
                "  </Table>" + _
                " <Table>" + _
                "    <PageCtlName>DSADet</PageCtlName>" + _
                "    <PageCtlCaption>GRDDSADet1l</PageCtlCaption>" + _
                "  </Table>" + _
                " </DETAIL>"
        Catch
            Throw
        End Try
    End Function
#End Region

    ''' <summary>
    ''' FnSplitTaskGrp calls this once per task name when it is given no script function name.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function


End Class
