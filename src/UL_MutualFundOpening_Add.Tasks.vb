' Resets the page's working dataset, switches the form between key-entry and detail modes, and
' configures the TTBIntAcctTxn user control from the current field values. The execute, print and
' UI-event handlers share one round trip: FnAssignToDataset, stamp evDateTime, serialize dsFlds
' with objXmlMsg, send it through objOMan, parse the second returned element back into dsFlds, and
' return the first element. Page initialisation does the same but skips FnAssignToDataset. Each
' round trip ends in FnExecuteTask. It reads evTaskName from the updated dataset, stores it in
' ViewState, and turns each pipe-separated task name into both a client script call and a
' server-side dispatch.
#Region "Namespaces."

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONO.CustInfo.OM
Imports System.Xml.XPath

Imports ttDataAccess.Dac
Imports System.Math
Imports TTsqlDateTime.ODateTime
Imports WELNONOFRW.FRW.TTProcessBS
Imports WELNONO.CustInfo.DAL
Imports System.Data.SqlClient
Imports System.Web.Script.Serialization

Imports TTText.FRW

#End Region

Partial Public Class UL_MutualFundOpening_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Makes sure TBLCONTROL, INT_tInstLdgrHdr and TBLCONTROLDEF each have a row 0 and blanks its
    ''' fields, so later code can use Rows(0) without checking. For TBLOMTASK it only guarantees the
    ''' row and leaves the clearing to ProcClearOMTaskDS.
    ''' </summary>
    Public Function FnClearDataset()

        Try
            ' A row is added only when the table is empty. An existing first row is reused and
            ' overwritten, and any rows after it are left as they are.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drCtl As DataRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drCtl)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrID") = ""
                .Item("CHKForIDH") = ""
                .Item("BOXML") = ""
                ' The counter columns HdrCnt and GetGridRowsCnt are reset to 0, not to an empty
                ' string like the text columns.
                .Item("HdrCnt") = 0
                .Item("TotalXML") = ""
                .Item("DeletedRec") = ""
                .Item("AppropReq") = ""
                .Item("PendingApp") = ""
                .Item("ActualApp") = ""
                .Item("BusnColumns") = ""
                .Item("BusnHdnColumns") = ""
                .Item("GetGridRowsCnt") = 0
                .Item("Oprtn") = ""
                .Item("TxnSrc") = ""
                .Item("ScrID") = ""
            End With

            If dsFlds.Tables("INT_tInstLdgrHdr").Rows.Count <= 0 Then
                Dim drHdr As DataRow = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(drHdr)
            End If

            With dsFlds.Tables("INT_tInstLdgrHdr").Rows(0)
                .Item("DOprID") = ""
                .Item("OprID") = ""
                .Item("BusnDt") = ""
                ' InsGrpID is reset to 0, while every other header column here is reset to an
                ' empty string.
                .Item("InsGrpID") = 0
                .Item("CyID") = ""
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DAcctID") = ""
                .Item("AcctID") = ""
                .Item("PrdID") = ""
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drCtlDef As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drCtlDef)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drOmtask As DataRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drOmtask)
            End If

            ' This must come after the empty-row guard above, so that ProcClearOMTaskDS finds a
            ' row in TBLOMTASK.
            ProcClearOMTaskDS(dsFlds)

        Catch ex As Exception
            ' A bare Throw rethrows the same exception with its original stack trace and adds no
            ' handling of its own.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' When ShwNonKeyflds is True, the non-key controls are enabled and the key controls disabled;
    ''' when it is False, the reverse. On a child page all four parent-form control groups are
    ''' disabled whatever the flag is. Focus then moves to the first control of whichever group was
    ''' enabled, unless IsSetFocus is False.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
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
            ' The page's own controls follow the flag even on a child page; only the parent-form
            ' groups are forced off.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)

            If IsSetFocus = True Then
                If ShwNonKeyflds = True Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnFocusToFirstKCtl()
        Try

            ' Both branches are identical: focus goes to TXTOprID only while it is enabled,
            ' otherwise focus is left unchanged.
            If IsChildPage = True Then
                If TXTOprID.Enabled = True Then
                    SetFocus("TXTOprID")
                End If
            Else
                If TXTOprID.Enabled = True Then
                    SetFocus("TXTOprID")
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnLoadBsnsOptns()
        Try
            ' All properties are assigned before FnCreateCtrls and FnBuildGrdProp, so those calls
            ' see the current currency, operation, account, product and branch values. The
            ' business date and operating branch come from session values.
            With TTBIntAcctTxn                                  'WELNONO user control ID
                .Currency = CBOCyID.SelectedItem.Value.ToString     'Currency ID dropdown list
                .Operation = TXTOprID.Text.ToString                 'Business Operation as defined in MTB_MSTR
                .GetAcctID = TXTAcctID.Text.ToString                'Account ID as defined in INT_tAcct
                .GetPrdID = HDNPrdID.Value.ToString                 'Product ID as defined in INT_tAcct
                .BrID = TXTBrID.Text.ToString                       'Branch ID as defined in STF_BRCH
                .GetBusnsDt = Session("evBusnsDt")
                .GetOprBrID = Session("evBrID")
                ' The menu ID and screen ID are taken from positions 1 and 2 of the hidden
                ' query-string value.
                .GetMnuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
                .ScreenID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                .FnCreateCtrls()
                .FnBuildGrdProp()
            End With
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Registers a startup script that runs FnAppropriate for the TTBIntAcctTxn control when the
    ''' page loads on the client. If the control reports ShowPending = "Y", it also registers
    ''' FnShowPendingDet. The two scripts use the separate keys "Approp" and "Pending", so both can
    ''' appear in one response.
    ''' </summary>
    Private Function FnCallAppropriation()
        Try

            Dim strNullDS As String

            strNullDS = "<SCRIPT language='javascript'>function OnLoad(){FnAppropriate('','TTBIntAcctTxn');} OnLoad()" _
                            & "</SCRIPT>"

            RegisterStartupScript("Approp", strNullDS)

            Dim strscript As String
            ' The account ID is assigned before ShowPending is read, so the pending check uses the
            ' account currently entered.
            TTBIntAcctTxn.GetAcctID = TXTAcctID.Text.ToString
            If TTBIntAcctTxn.ShowPending = "Y" Then
                strscript = "<SCRIPT language='javascript'>function OnLoad(){FnShowPendingDet('TTBIntAcctTxn');} OnLoad()" _
                            & "</SCRIPT>"
                RegisterStartupScript("Pending", strscript)
            End If

            With TTBIntAcctTxn                              'WELNONO user control OD
                .GetAcctID = TXTAcctID.Text.ToString        'Account ID as defined in INT_tAcct
                .GetPrdID = HDNPrdID.Value.ToString         'Product ID as defined in INT_tAcct
                .BrID = TXTBrID.Text.ToString               'Branch ID as defined in STF_BRCH
            End With
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Saves the form through FnSetToDB and returns element 0 of the result. Element 1 is XML that
    ''' is parsed back into dsFlds and ColnEntVar.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            FnAssignToDataset()

            ' evDateTime is refreshed before serialization, so the request carries the current
            ' timestamp.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim strSetXML() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            ' The dataset is refreshed from the response before FnExecuteTask runs, so evTaskName
            ' reflects what the server returned.
            objXmlMsg.FuncGetXMLString(strSetXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnExecuteValues = strSetXML(0)
            FnExecuteTask()

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Follows exactly the same FnSetToDB round trip as FnExecuteValues, including the task
    ''' execution at the end.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim strSetXML() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strSetXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnPrintValues = strSetXML(0)
            FnExecuteTask()

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same round trip, but through FnCallFrmUIEvent, which also receives the name of the
    ''' triggering control and event. Element 0 of the result is returned.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strSetXML() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString( _
                                            ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strSetXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strSetXML(0)

            FnExecuteTask()

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other round trips, this one does not call FnAssignToDataset. dsFlds is therefore
    ''' sent as it stands, for example right after FnClearDataset.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strSetXML() As String = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strSetXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strSetXML(0)
            FnExecuteTask()

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits Value on "|". With a non-empty FnName it builds a script string; for example, Value
    ''' "A|B" with FnName "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');". With an
    ''' empty FnName it passes each name to FnExeCuteServerTasks and builds no string.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim arrStr() As String
            Dim upperRange As Integer
            Dim Cnt As Integer
            arrStr = Split(Value, "|")
            upperRange = arrStr.Length - 1
            For Cnt = 0 To upperRange
                If FnName <> "" Then
                    ' The function's return value starts as Nothing, and VB string concatenation
                    ' treats Nothing as empty, so the first call is appended without a leading
                    ' gap.
                    FnSplitTaskGrp += FnName & "('" & arrStr(Cnt) & "');"
                Else
                    FnExeCuteServerTasks(arrStr(Cnt))
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only a non-empty evTaskName registers a script or runs anything. IsFromPB selects the script
    ''' key, so a call with IsFromPB = True and a normal call register separately and both can
    ''' appear in one response.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ' The task list is kept in ViewState as well as being used immediately, so it persists
            ' across postbacks.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            Dim strAftOnLoad As String
            If ViewState("ScrTaskName") <> "" Then
                strAftOnLoad = "<SCRIPT language='javascript'>" &
                    FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", strAftOnLoad)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strAftOnLoad)
                End If
                ' This second pass, with an empty function name, dispatches each task name on the
                ' server after the client script has been registered.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
    'Added to map captions before page is opened
    Public Function FnXMLforCaption() As String
        Try
            ' Returns a fixed DETAIL document that pairs each page control name with its display
            ' caption; ScrID has an empty caption element. Nothing in the text depends on runtime
            ' state.
            FnXMLforCaption = "<DETAIL>  <Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table> <Table>    <PageCtlName>PurchaseValue</PageCtlName>    <PageCtlCaption>Purchase Value</PageCtlCaption>  </Table> <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BusnDt</PageCtlName>    <PageCtlCaption>Business Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CHKForIDH</PageCtlName>    <PageCtlCaption>Fetch Transactions</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CyID</PageCtlName>    <PageCtlCaption>Currency ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InsGrpID</PageCtlName>    <PageCtlCaption>Transactions ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntAcctTxn</PageCtlName>    <PageCtlCaption>IntAcctTxn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>OprBrID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprID</PageCtlName>    <PageCtlCaption>Business Operation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Oprtn</PageCtlName>    <PageCtlCaption>Oprtn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Investment Opening</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>Product ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ScrID</PageCtlName>    <PageCtlCaption />  </Table>  <Table>    <PageCtlName>TxnSrc</PageCtlName>    <PageCtlCaption>TxnSrc</PageCtlCaption>  </Table></DETAIL>"
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Receives one task name at a time, as split out of evTaskName by FnSplitTaskGrp, and
    ''' dispatches on it with Select Case.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Try
            Select Case TaskName
                Case "HideKeyFlds"
                Case Else
            End Select
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Sub LBLBusnDt_TextChanged(sender As Object, e As EventArgs) Handles LBLBusnDt.TextChanged

    End Sub
End Class
