' Sets which controls of an internal account transaction entry page are editable, and sends the
' page's dataset dsFlds to the server-side objects for page init, UI events, execute and print.
' FnShowNonKeyFlds drives the enabling: it puts the data fields and their find buttons in one
' state and the key fields in the opposite state, then moves focus. Each server call follows the
' same path: objXmlMsg serializes dsFlds to XML, objOMan processes it, and the XML that comes back
' is merged into dsFlds. FnExecuteTask then reads evTaskName from that merged data and runs the
' named tasks both in client script and on the server. FnClearDataset resets the first row of each
' table that these calls read and write.
Imports System.Data
Imports System.Math
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.HttpServerUtility
Imports System.Convert
Imports WELNONOFRW.FRW
Imports WELNONO.OM_CustInfo
Imports DAL_CustInfo.DA_CustInfo
Partial Public Class UL_CCRPritaLixIssue_Add
    Inherits System.Web.UI.Page

#Region "Declarations"

    ' Control entity variables in this collection
#End Region

#Region "Page Controls"

#End Region

#Region "Document Management"

    ''' <summary>
    ''' Sets the editable state of the non-key entry fields. When ToolTxt is U, H or V, the
    ''' TTBIntAcctTxn grid is always switched on, even if the fields are locked. For example,
    ''' ToolTxt "U" with Enabled False leaves the fields read-only but the grid usable. For any
    ''' other ToolTxt value, the grid follows Enabled.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            ' Enabling and disabling of controls must be written inside this function
            ' ordered by Parent followed by sub. Also the parent and sub key ctls and kctls must be present
            ' The function will enable for add, update, find, and make disabled for delete and authorise

            CBOCyID.Enabled = Enabled
            TXTBrID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
            TXTBRSPrdId.Enabled = Enabled
            TXTDistTo.Enabled = Enabled
            TXTBRSAcctID.Enabled = Enabled
            TXTDepreAmt.Enabled = Enabled
            TXTCheqNo.Enabled = Enabled
            TTDInstrDt.Enabled = Enabled

            TTBIntAcctTxn.Enabled = Enabled

            ' Each comparison trims ToolTxt first, so a value padded with spaces still matches.
            If ToolTxt.Value.Trim() = ("U") Or ToolTxt.Value.Trim() = ("H") Or ToolTxt.Value.Trim() = ("V") Then

                TTBIntAcctTxn.EnableGrid = True
            Else
                TTBIntAcctTxn.EnableGrid = Enabled
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
            ' Parent form will not have Buttons
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
            ' Sub will not have Buttons
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
            ' Parent form key Ctls will not have Buttons
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Key controls are the ones that identify a record. FnShowNonKeyFlds calls this with the
    ''' opposite of its data-field flag, so the keys can be edited only while the data fields are
    ''' locked.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            CHKCHKForIDH.Enabled = Enabled
            TXTOprID.Enabled = Enabled
            LBLBusnDt.Enabled = Enabled
            TTNInsGrpID.Enabled = Enabled
            TXTNumDD.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
            ' Parent form Sub Key Ctls will not have Buttons
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Turns the find buttons for the two key fields on or off. Disabled is the inverse of Enabled.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTTNInsGrpID.Disabled = Not Enabled
            TTFTXTOprID.Disabled = Not Enabled

            ' This function will disable find for the sub key cont
            ' both frm as well as Sub form
            TTFTTNInsGrpID.Attributes.Remove("Class")
            ' The class attribute is removed before it is added again, so each button ends up with
            ' only the class that matches its new state.
            TTFTXTOprID.Attributes.Remove("Class")

            ' "find" and "finddisabled" are stylesheet classes that show the button's state to the
            ' user.
            If Enabled = True Then
                TTFTTNInsGrpID.Attributes.Add("Class", "find")
                TTFTXTOprID.Attributes.Add("Class", "find")
            Else
                TTFTTNInsGrpID.Attributes.Add("Class", "finddisabled")
                TTFTXTOprID.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
            ' Parent form Sub Key Ctls will not have Buttons
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Does the same for the find buttons beside branch, account, product and cheque number. Unlike
    ''' the key find buttons, FnShowNonKeyFlds calls this with the data-field flag itself, not its
    ''' opposite.
    ''' </summary>
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
            ' listed below is the find buttons for FTXT's in SUb form
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled
            TTFTXTBRSPrdId.Disabled = Not Enabled
            TTFTXTCheqNo.Disabled = Not Enabled

            ' This function will disable find for the sub key cont
            ' both frm as well as Sub form
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            TTFTXTBRSPrdId.Attributes.Remove("Class")
            TTFTXTCheqNo.Attributes.Remove("Class")

            If Enabled = True Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find")
                TTFTXTBRSPrdId.Attributes.Add("Class", "find")
                TTFTXTCheqNo.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
                TTFTXTBRSPrdId.Attributes.Add("Class", "finddisabled")
                TTFTXTCheqNo.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' When SetXml is True, copies column CtlName from the first row of table TableName into the
    ''' hidden Hdnxml field. The table must already have a row. When SetXml is False, nothing
    ''' happens.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Makes sure TBLCONTROL, INT_tInstLdgrHdr, TBLCONTROLDEF and TBLOMTASK each have a first row,
    ''' then blanks that row. Text columns become "" and the counters HdrCnt, GetGridRowsCnt and
    ''' InsGrpID become 0. Only row 0 is reset; any later rows are left as they are.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            Dim drCtrlRow As DataRow
            Dim drHdr01 As DataRow
            Dim drOMTask As DataRow
            Dim drCtrlDefRow As DataRow
            Dim drBCRow As DataRow

            ' CLEAR CONTROL TABLE VALUES
            If (dsFlds.Tables("TBLCONTROL").Rows.Count <= 0) Then
                ' The row is added only when the table is empty, so the Rows(0) access below
                ' always finds a row.
                drCtrlRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drCtrlRow)
            End If

            With (dsFlds.Tables("TBLCONTROL").Rows(0))
                ' CLEAR HDR DET2 TABLE VALUES
                .Item("CHKForIDH") = ""
                .Item("OprBrID") = ""
                .Item("BOXML") = ""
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

            ' Clear Core Header values
            If (dsFlds.Tables("INT_tInstLdgrHdr").Rows.Count <= 0) Then
                drHdr01 = dsFlds.Tables("INT_tInstLdgrHdr").NewRow()
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(drHdr01)
            End If
            With dsFlds.Tables("INT_tInstLdgrHdr").Rows(0)
                .Item("DOprID") = ""
                .Item("OprID") = ""
                .Item("BusnDt") = ""
                .Item("InsGrpID") = 0
                .Item("CyID") = ""
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DAcctID") = ""
                .Item("AcctID") = ""
                .Item("PrdID") = ""
                .Item("DBRSPrdId") = ""
                .Item("BRSPrdId") = ""
                .Item("DistTo") = ""
                .Item("DBRSAcctID") = ""
                .Item("BRSAcctID") = ""
                .Item("DepreAmt") = ""
                .Item("DCheqNo") = ""
                .Item("CheqNo") = ""
                .Item("InstrDt") = ""
                .Item("HdnNoOfDD") = ""
            End With

            ' Clear Control Def table values
            If (dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0) Then
                drCtrlDefRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drCtrlDefRow)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With

            ' Clearing OM taskName
            If (dsFlds.Tables("TBLOMTASK").Rows.Count <= 0) Then
                ' A TBLOMTASK row is created here, before ProcClearOMTaskDS runs on the dataset.
                drOMTask = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drOMTask)
            End If
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' When ShwNonKeyflds is True, the data fields and their find buttons are enabled, the key
    ''' fields and key find buttons are locked, and focus goes to the first data control. False does
    ''' the reverse and sends focus to the first key control. On a child page, every parent-form
    ''' helper gets False whatever the flag is. Passing IsSetFocus False leaves focus where it is.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' This section can be used till controls in sub form is not present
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

            ' The local helpers follow the same parent-then-sub order as the parent-form helpers
            ' above. Key helpers always get the inverse of the data helpers' flag.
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
    ''' On both child and standalone pages, focus goes to TXTOprID, and only while that control is
    ''' enabled.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            If IsChildPage = True Then
                If TXTOprID.Enabled Then
                    SetFocus("TXTOprID")
                End If
            Else
                If TXTOprID.Enabled Then
                    SetFocus("TXTOprID")
                End If
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the current currency, operation, account, product and branch into the TTBIntAcctTxn
    ''' grid. The business date and operating branch come from the session. The menu ID and screen
    ''' ID are items 1 and 2 that FnRetPageHdnVal reads from HdnPageQryStrVal. All of these
    ''' properties are set before FnCreateCtrls and FnBuildGrdProp run. CBOCyID must have a selected
    ''' item.
    ''' </summary>
    Public Function FnLoadBsnsOptns()
        Try
            With TTBIntAcctTxn
                .Currency = CBOCyID.SelectedItem.Value.ToString
                .Operation = TXTOprID.Text.ToString
                .GetAcctID = TXTAcctID.Text.ToString
                .GetPrdID = HDNPrdID.Value.ToString
                .BrID = TXTBrID.Text.ToString
                .GetBusnsDt = Session("evBusnsDt")
                .GetOprBrID = Session("evBrID")
                .GetMnuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
                .ScreenID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                .FnCreateCtrls()
                .FnBuildGrdProp()
            End With

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Registers a startup script that calls FnAppropriate on the grid. It sets the grid's account
    ''' ID before reading ShowPending, and when ShowPending is "Y" it adds a second script that
    ''' shows pending details. Scripts registered under the same key ("Approp" or "Pending") are
    ''' emitted only once per request.
    ''' </summary>
    Private Function FnCallAppropriation()
        Try

            Dim strapprop As String = "<SCRIPT language='javascript'>function OnLoad(){FnAppropriate('','TTBIntAcctTxn');} OnLoad()</SCRIPT>"
            RegisterStartupScript("Approp", strapprop)
            Dim Strpend As String
            TTBIntAcctTxn.GetAcctID = TXTAcctID.Text.ToString
            If TTBIntAcctTxn.ShowPending = "Y" Then
                Strpend = "<SCRIPT language='javascript'>function OnLoad(){FnShowPendingDet('TTBIntAcctTxn');} OnLoad()</SCRIPT>"
                RegisterStartupScript("Pending", Strpend)
            End If

            With TTBIntAcctTxn
                .GetAcctID = TXTAcctID.Text.ToString
                .GetPrdID = HDNPrdID.Value.ToString
                .BrID = TXTBrID.Text.ToString
            End With
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "UI Events"

    ''' <summary>
    ''' Copies the controls into dsFlds and stamps evDateTime. It then sends the serialized dataset
    ''' to FnSetToDB and merges the returned XML back into dsFlds. It returns the first element of
    ''' the result.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            ' This function is only written for handheld devices
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' strOut(0) is the value returned to the caller. strOut(1) is the XML that holds the
            ' server's updated dataset.
            Dim strOut() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The merge has to happen before FnExecuteTask, because that method reads evTaskName
            ' from dsFlds.
            objXmlMsg.FuncGetXMLString(strOut(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = strOut(0)
            FnExecuteTask(False) ' Since this function executes Core and Custom Tasks this line is added
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Goes through the same FnSetToDB round trip and task run as FnExecuteValues.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            ' This function is only written for handheld devices
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strOut() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strOut(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = strOut(0)
            FnExecuteTask(False) ' Since this function executes Core and Custom Tasks this line is added
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Does the same round trip through FnCallFrmUIEvent. It passes the control name and event name
    ''' so the server can pick the handler for that event.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            ' This function is executed in App Layer
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strOut() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strOut(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strOut(0)
            FnExecuteTask(False) ' Since this function executes Core and Custom Tasks this line is added
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other round trips, this one does not call FnAssignToDataset. It sends dsFlds as
    ''' it is, without first copying the control values into it.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strOut() As String = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strOut(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strOut(0)
            FnExecuteTask(False) ' Since this function executes Core and Custom Tasks this line is added
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits Value on "|". If FnName is given, it returns one script call per part; for example,
    ''' "A|B" with "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');". If FnName is
    ''' empty, it runs each part through FnExeCuteServerTasks and returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim strSplit() As String = Split(Value, "|")
            Dim Cnt, rtncount As Integer
            rtncount = strSplit.Length - 1
            For Cnt = 0 To rtncount
                If Not (FnName = "") Then
                    ' The return value starts as Nothing. VB's & operator treats Nothing as an
                    ' empty string, so the first pass simply begins the string.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName + "('" + strSplit(Cnt) + "');"
                Else
                    FnExeCuteServerTasks(strSplit(Cnt))
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Keeps evTaskName in ViewState. If it is not empty, the method registers the client-side task
    ''' calls, runs the same names as server tasks, and then calls AsgnEntColintoStorage.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If ViewState("ScrTaskName") <> "" Then
                Dim strTaskName As String = "<SCRIPT language='javascript'>" + FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") + "</SCRIPT>"
                ' IsFromPB chooses between two script keys. Because the keys differ, a page that
                ' registers both in one request emits both scripts.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", strTaskName)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strTaskName)
                End If
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns a fixed XML document that maps each page control name to its display caption, with
    ''' one Table element per control inside DETAIL. ScrID has an empty caption element. A new
    ''' control needs its own Table entry here to get a caption.
    ''' </summary>
    Function FnXMLforCaption() As String
        Try
            FnXMLforCaption = "<DETAIL>  <Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BRSAcctID</PageCtlName>    <PageCtlCaption>Instrument Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BRSPrdId</PageCtlName>    <PageCtlCaption>Payable At</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BusnDt</PageCtlName>    <PageCtlCaption>Business Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CheqNo</PageCtlName>    <PageCtlCaption>Instrument No</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CHKForIDH</PageCtlName>    <PageCtlCaption>Fetch Transactions</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CyID</PageCtlName>    <PageCtlCaption>Currency ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DepreAmt</PageCtlName>    <PageCtlCaption>Commission Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DistTo</PageCtlName>    <PageCtlCaption>Favouring</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InsGrpID</PageCtlName>    <PageCtlCaption>Transactions ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InstrDt</PageCtlName>    <PageCtlCaption>Instrument Date</PageCtlCaption>  </Table> <Table>    <PageCtlName>NoOfDD</PageCtlName>    <PageCtlCaption>No Of DDs</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntAcctTxn</PageCtlName>    <PageCtlCaption>IntAcctTxn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>OprBrID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprID</PageCtlName>    <PageCtlCaption>Business Operation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Oprtn</PageCtlName>    <PageCtlCaption>Oprtn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Internal Account Transaction</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>Product ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ScrID</PageCtlName>    <PageCtlCaption />  </Table>  <Table>    <PageCtlName>TxnSrc</PageCtlName>    <PageCtlCaption>TxnSrc</PageCtlCaption>  </Table></DETAIL>"
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Receives single task names from FnSplitTaskGrp. The HideKeyFlds case runs no code, and any
    ''' other name matches no case and is ignored.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Try
            Select Case TaskName
                Case "HideKeyFlds"
            End Select
        Catch
            Throw
        End Try

    End Function

#End Region

End Class
