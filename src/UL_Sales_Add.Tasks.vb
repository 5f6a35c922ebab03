' The partial page class resets the page's dataset to default values, switches input between key
' and non-key fields, and exchanges the dataset as XML with a server-side object through objOMan.
' The execute, print, UI-event and page-init handlers all follow the same path. Each stamps
' evDateTime, serializes dsFlds with objXmlMsg, and sends it through objOMan. It then loads the
' XML reply back into dsFlds, returns the first message, and calls FnExecuteTask. FnExecuteTask
' reads evTaskName from the refreshed dataset, splits it on "|", and turns each name into a
' client-side FnExecuteTasks call. It also passes each name to the server-task dispatcher. State
' is shared through dsFlds, ColnEntVar, the StrErrMsg/StrRtnErrMsg fields and
' ViewState("ScrTaskName").
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TTDateWeb.clsDate
Imports System.Web.HttpContext
Imports WELNONO.UL_Sales_Ser
Imports WELNONO.OM_CustInfo
Imports TTtext.FRW.TTtext
Imports TTDateWeb.FRW.TTDateWeb
Imports WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
Imports TTDataAccess.FRW.TTDataAccess
Partial Public Class UL_Sales_Add
    Inherits System.Web.UI.Page

#Region "Page variables"
#End Region

#Region "Page Level Functions"

#Region "Golden copy functions"

    ''' <summary>
    ''' Only row 0 of TBLCONTROL, INT_tInstLdgrHdr and TBLCONTROLDEF is reset to empty strings or
    ''' zero, and any further rows are left as they are. For TBLOMTASK, this method only makes sure
    ''' the row exists and leaves the reset to ProcClearOMTaskDS. Any exception, such as a missing
    ''' table making Tables(name) return Nothing, is rethrown unchanged.
    ''' </summary>
    Function FnClearDataset()
        Try
            Dim DRTBLCONTROL, DRINT_tInstLdgrHdr, DRTBLCONTROLDEF, DRTBLOMTASK As DataRow

            'Table TBLCONTROL
            'Make sure table exist in the dataset
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                DRTBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(DRTBLCONTROL)
            End If

            'Get the first row of the block and initialize all the variables with default value.
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrID") = ""
                .Item("CHKForIDH") = ""
                .Item("BOXML") = ""
                ' Counter columns such as HdrCnt and GetGridRowsCnt are reset to 0, while the text
                ' and flag columns get an empty string.
                .Item("HdrCnt") = 0
                .Item("TotalXML") = ""
                .Item("DeletedRec") = ""
                .Item("AppropReq") = "" 'To set dirty bit for appropriation.
                .Item("PendingApp") = "" 'Checks for whether pending transactions exist or not.
                .Item("ActualApp") = "" 'Checks for whether pending transactions are actually approved.
                .Item("BusnColumns") = "" ' Used to include the busness in table columns
                .Item("BusnHdnColumns") = "" ' Used to include the busness in table columns in hidden grid
                .Item("GetGridRowsCnt") = 0
                .Item("Oprtn") = "" 'Used for Grid Comparision after execute case service.
                .Item("TxnSrc") = "" ' TxnSrc used for validations based upon the key pressed
                .Item("ScrID") = ""
            End With
            'Intialize Instalment Transactions  details
            'INT_tInstLdgrHdr table 
            'Make sure table exist in the dataset
            If dsFlds.Tables("INT_tInstLdgrHdr").Rows.Count <= 0 Then
                DRINT_tInstLdgrHdr = dsFlds.Tables("INT_tInstLdgrHdr").NewRow()
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(DRINT_tInstLdgrHdr)
            End If
            'Get the first row of the block and initialize all the variables with default value.
            With dsFlds.Tables("INT_tInstLdgrHdr").Rows(0)
                .Item("DOprID") = ""
                .Item("OprID") = ""
                .Item("BusnDt") = ""
                ' InsGrpID is the only column in this header row reset to a number;
                ' DepreciationAmount is reset to an empty string like the ID columns.
                .Item("InsGrpID") = 0
                .Item("CyID") = ""
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DAcctID") = ""
                .Item("AcctID") = ""
                .Item("PrdID") = ""
                .Item("DepreciationAmount") = ""
            End With
            'TBLCONTROLDEF
            'Make sure table exist in the dataset
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                DRTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(DRTBLCONTROLDEF)
            End If
            'Get the first row of the block and initialize all the variables with default value.
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With

            'TBLOMTask
            'Make sure table exist in the dataset
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                DRTBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(DRTBLOMTASK)
            End If

            ' The TBLOMTASK row is guaranteed above, so ProcClearOMTaskDS can work on an existing
            ' row.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' On a normal page, the parent form's non-key groups follow the flag and its key groups get
    ''' the opposite value. On a child page, all four parent groups are disabled whatever the flag.
    ''' The page's own controls always follow the flag, so True enables non-key entry and locks the
    ''' key fields. For example, with ShwNonKeyflds = True on a non-child page,
    ''' FnEnableParentFrmCtls(True) and FnEnableParentFrmKeyCtls(False) are called.
    ''' </summary>
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            If IsChildPage Then
                Call FnEnableParentFrmCtls(False)
                Call FnEnableParentFrmSubCtls(False)
                Call FnEnableParentFrmKeyCtls(False)
                Call FnEnableParentFrmSubKeyCtls(False)
            Else
                Call FnEnableParentFrmCtls(ShwNonKeyflds)
                Call FnEnableParentFrmSubCtls(ShwNonKeyflds)
                Call FnEnableParentFrmKeyCtls(Not (ShwNonKeyflds))
                Call FnEnableParentFrmSubKeyCtls(Not (ShwNonKeyflds))
            End If

            Call FnEnableCtls(ShwNonKeyflds)
            Call FnEnableSubCtls(ShwNonKeyflds)
            Call FnEnableKeyCtls(Not (ShwNonKeyflds))
            Call FnEnableSubKeyCtls(Not (ShwNonKeyflds))

            ' Focus moves only when IsSetFocus is True: to the first non-key control when non-key
            ' fields are shown, otherwise to the first key control.
            If IsSetFocus = True Then
                If (ShwNonKeyflds = True) Then
                    Call FnFocusToFirstCtl()
                Else
                    Call FnFocusToFirstKCtl()
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Focus goes to TXTOprID only when it is enabled, and the result is the same whether or not
    ''' this is a child page.
    ''' </summary>
    Function FnFocusToFirstKCtl()
        Try

            If (IsChildPage = True) Then
                If (TXTOprID.Enabled = True) Then SetFocus("TXTOprID")
            Else
                If (TXTOprID.Enabled = True) Then SetFocus("TXTOprID")
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Current page values (currency, operation, account, product, branch), the session's business
    ''' date and branch, and the menu and screen IDs are assigned to TTBIntAcctTxn. Only after that
    ''' are FnCreateCtrls and FnBuildGrdProp called.
    ''' </summary>
    Function FnLoadBsnsOptns()
        'Purpose: To maintain the TTBusnOptions control binding at client side
        Try
            With Me.TTBIntAcctTxn

                ' If no currency item is selected, SelectedItem is Nothing and the resulting
                ' exception is rethrown by the Catch.
                .Currency = Me.CBOCyID.SelectedItem.Value.ToString 'passing accounts currency to busn ctl
                .Operation = Me.TXTOprID.Text.ToString             'passing as operation to busn ctrl
                .GetAcctID = Me.TXTAcctID.Text.ToString            ' Getting AcctID to business Control  
                .GetPrdID = Me.HDNPrdID.Value.ToString             ' Getting PrdID to business Control
                .BrID = Me.TXTBrID.Text.ToString
                ' A missing session entry converts to Nothing rather than raising an error.
                .GetBusnsDt = CType(Session.Item("evBusnsDt"), String) ' Getting Busns Date to business Control 
                .GetOprBrID = CType(Session.Item("evBrID"), String)    ' Getting Operation Branch ID to business Control  
                ' FnRetPageHdnVal is read from the same hidden value twice: position 1 for the
                ' menu ID and position 2 for the screen ID.
                .GetMnuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) 'Setting Menu ID  
                .ScreenID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)   'Setting Screen ID  
                .FnCreateCtrls()
                .FnBuildGrdProp()
            End With
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' A startup script is registered that calls FnAppropriate for TTBIntAcctTxn when the client
    ''' page loads. A second script, for pending details, is registered only when the control
    ''' reports ShowPending = "Y". Each script has its own key ("Approp", "Pending"), so both can be
    ''' emitted in one response.
    ''' </summary>
    Private Function FnCallAppropriation()
        Try
            'Purpose: To call the appropriation function.
            'Description: Here we set the focus to the appropriation button only if the AppropReq field is set to Y

            'Set the focus to the appropriation button
            Dim strFocusScript As String
            strFocusScript = "<SCRIPT language='javascript'>function OnLoad(){FnAppropriate('','TTBIntAcctTxn');} OnLoad()</SCRIPT>"
            RegisterStartupScript("Approp", strFocusScript)

            ' Setting the values to the BL control to make it refresh.
            Me.TTBIntAcctTxn.GetAcctID = Me.TXTAcctID.Text.ToString
            ' GetAcctID is assigned just before ShowPending is read, so the check runs with the
            ' account currently in TXTAcctID.
            If Me.TTBIntAcctTxn.ShowPending = "Y" Then
                Dim ShowPendingScript As String
                ShowPendingScript = "<SCRIPT language='javascript'>function OnLoad(){FnShowPendingDet('TTBIntAcctTxn');} OnLoad()</SCRIPT>"
                RegisterStartupScript("Pending", ShowPendingScript)
            End If
            With Me.TTBIntAcctTxn
                .GetAcctID = Me.TXTAcctID.Text.ToString   ' Getting AcctID to business Control  
                .GetPrdID = Me.HDNPrdID.Value.ToString    ' Getting PrdID to business Control 
                .BrID = Me.TXTBrID.Text.ToString
            End With
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' FnAssignToDataset runs first, then the dataset goes to FnSetToDB. ArrMessages(0) is the
    ''' returned message, and ArrMessages(1) is the reply XML loaded back into dsFlds. A reply array
    ''' with fewer than two elements raises an index error, which is rethrown.
    ''' </summary>
    Function FnExecuteValues()
        Try

            FnAssignToDataset()

            Dim ArrMessages() As String

            ' The timestamp is written before serialization, in Global_asax.DateFormat, so the
            ' request carries the time of this call.
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ArrMessages = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrMessages(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = ArrMessages(0)
            ' FnExecuteTask runs after the reply is loaded, so the evTaskName it reads is the
            ' value the server returned.
            Call FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sends the same FnSetToDB request as FnExecuteValues and handles the reply the same way; only
    ''' the calling action differs.
    ''' </summary>
    Function FnPrintValues()
        Try
            FnAssignToDataset()
            Dim ArrMessages() As String
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ArrMessages = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrMessages(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = ArrMessages(0)
            Call FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The control name and event name go to FnCallFrmUIEvent with the serialized dataset, so the
    ''' server can tell which UI event raised the round trip.
    ''' </summary>
    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try

            FnAssignToDataset()

            Dim ArrMessages() As String

            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ArrMessages = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrMessages(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = ArrMessages(0)
            Call FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other three round trips, FnAssignToDataset is not called here. The dataset is
    ''' sent to FnInitPage as it currently stands, with only evDateTime stamped.
    ''' </summary>
    Function FnPageInitFuncs() As String
        Try
            'Blank Assign
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim ArrMessages() As String

            ArrMessages = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrMessages(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = ArrMessages(0)
            Call FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' With a function name, it builds one client call per "|"-separated segment and returns the
    ''' concatenated script. For example, "A|B" with "FnExecuteTasks" gives
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". An empty segment, as in "A||B", yields
    ''' FnExecuteTasks(''). With an empty FnName, each segment goes to FnExeCuteServerTasks instead,
    ''' and the script is returned as Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try

            Dim StrAry() As String
            Dim intLoop, intLimit As Integer

            StrAry = Split(Value, "|")
            intLimit = StrAry.Length() - 1

            Dim strScript As String

            For intLoop = 0 To intLimit

                If FnName <> "" Then
                    ' strScript starts as Nothing, which Visual Basic concatenation treats as an
                    ' empty string, so the first call needs no initialization.
                    strScript = strScript + FnName + "('" + StrAry(intLoop) + "');"

                Else
                    FnExeCuteServerTasks(StrAry(intLoop))

                End If

            Next

            Return (strScript)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The task name is kept in ViewState so it survives into later postbacks. IsFromPB only
    ''' chooses the script key, "ExecuteTask" or "DefaultExecuteTask", so the two paths register
    ''' under separate keys and do not collide within one response.
    ''' </summary>
    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        'Purpose: To execute the task assigned in TTBOMOutput class since it requires a user to decide which function to execute. 
        Try
            Me.ViewState("ScrTaskName") = FnRtnColValue("evTaskName")

            ' An empty task name skips both the client script and the server-side pass.
            If Me.ViewState("ScrTaskName") <> "" Then
                Dim strclientCode As String
                strclientCode = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", strclientCode)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strclientCode)
                End If

                ' The return value is ignored; this second pass with an empty function name only
                ' sends each task to FnExeCuteServerTasks.
                FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "")
                'Added for getting storage working
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns a fixed XML block of PageCtlName/PageCtlCaption pairs, one Table element per
    ''' control; ScrID carries an empty caption element.
    ''' </summary>
    Function FnXMLforCaption() As String
        Try
            FnXMLforCaption = "<DETAIL>" & _
                                    "  <Table>" & _
                                    "    <PageCtlName>AcctID</PageCtlName>" & _
                                    "    <PageCtlCaption>Account ID</PageCtlCaption>" & _
                                    "  </Table>" & _
                                    "  <Table>" & _
                                    "    <PageCtlName>BrID</PageCtlName>" & _
                                    "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
                                    "  </Table>" & _
                                    "  <Table>" & _
                                    "    <PageCtlName>BusnDt</PageCtlName>" & _
                                    "    <PageCtlCaption>Business Date</PageCtlCaption>" & _
                                    "  </Table>" & _
                                    "  <Table>" & _
                                    "    <PageCtlName>CHKForIDH</PageCtlName>" & _
                                    "    <PageCtlCaption>Fetch Transactions</PageCtlCaption>" & _
                                    "  </Table>" & _
                                    "  <Table>" & _
                                    "    <PageCtlName>DepreciationAmount</PageCtlName>" & _
                                    "    <PageCtlCaption>Depreciation Amount</PageCtlCaption>" & _
                                    "  </Table>" & _
                                    "  <Table>" & _
                                    "    <PageCtlName>CyID</PageCtlName>" & _
                                    "    <PageCtlCaption>Currency ID</PageCtlCaption>" & _
                                    "  </Table>" & _
                                    "  <Table>" & _
                                    "    <PageCtlName>InsGrpID</PageCtlName>" & _
                                    "    <PageCtlCaption>Transactions ID</PageCtlCaption>" & _
                                    "  </Table>" & _
                                    "  <Table>" & _
                                    "    <PageCtlName>IntAcctTxn</PageCtlName>" & _
                                    "    <PageCtlCaption>IntAcctTxn</PageCtlCaption>" & _
                                    "  </Table>" & _
                                    "  <Table>" & _
                                    "    <PageCtlName>OprBrID</PageCtlName>" & _
                                    "    <PageCtlCaption>OprBrID</PageCtlCaption>" & _
                                    "  </Table>" & _
                                    "  <Table>" & _
                                    "    <PageCtlName>OprID</PageCtlName>" & _
                                    "    <PageCtlCaption>Business Operation</PageCtlCaption>" & _
                                    "  </Table>" & _
                                    "  <Table>" & _
                                    "    <PageCtlName>Oprtn</PageCtlName>" & _
                                    "    <PageCtlCaption>Oprtn</PageCtlCaption>" & _
                                    "  </Table>" & _
                                    "  <Table>" & _
                                    "    <PageCtlName>PGCaption</PageCtlName>" & _
                                    "    <PageCtlCaption>Sales</PageCtlCaption>" & _
                                    "  </Table>" & _
                                    "  <Table>" & _
                                    "    <PageCtlName>PrdID</PageCtlName>" & _
                                    "    <PageCtlCaption>Product ID</PageCtlCaption>" & _
                                    "  </Table>" & _
                                    "  <Table>" & _
                                    "    <PageCtlName>ScrID</PageCtlName>" & _
                                    "    <PageCtlCaption />" & _
                                    "  </Table>" & _
                                    "  <Table>" & _
                                    "    <PageCtlName>TxnSrc</PageCtlName>" & _
                                    "    <PageCtlCaption>TxnSrc</PageCtlCaption>" & _
                                    "  </Table>" & _
                                    "</DETAIL>"
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Private function for Server Tasks"

    ''' <summary>
    ''' Receives one task name at a time from FnSplitTaskGrp and selects on that exact name.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Try
            Select Case TaskName
                Case Is = "HideKeyFlds"
            End Select
        Catch
            Throw
        End Try
    End Function
#End Region

#End Region


End Class
