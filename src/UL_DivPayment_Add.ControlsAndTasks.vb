' Manages the entry controls of a share and dividend page and the round trip of its shared data
' set, dsFlds, to the server-side order manager. The clearing methods blank the text boxes,
' labels, hidden fields and the rows of dsFlds. The enable methods switch the page between a key
' mode, where the operation and transaction ID are typed, and an entry mode for the share and
' dividend fields; FnShowNonKeyFlds sets both sides and then places focus. The execute, print,
' UI-event and page-init methods turn dsFlds into XML, send it through objOMan, merge the reply
' back into dsFlds and then call FnExecuteTask. FnExecuteTask turns the task names the server
' returned into client script and server-side task calls, while FnLoadBsnsOptns configures the
' share-sales grid from the chosen product, currency and account.
#Region "Imports"
Imports System
Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Security
Imports System.Security.Principal
Imports TTSO.Commonfuns
Imports TTSO.OrdMessage
Imports System.Collections.Generic
Imports Components
Imports System.Web.HttpServerUtility
Imports Newtonsoft.Json
Imports TTSO.Global_asax
Imports System.Data.SqlClient
Imports System.Web.Script.Serialization

#End Region
Partial Class UL_DivPayment_Add
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Blanks every entry text box, the share labels and the hidden fields for customer, image and
    ''' toolbar state, so the page can take a fresh record. The share-sales grid is cleared only
    ''' when ToolTxt holds something other than "N"; in mode "N" its rows are kept.
    ''' </summary>
    Public Function FnClearCtls() As Object

        Try
            DTXTBrID.Text = "" : TXTBrID.Text = "" : TXTAcctID.Text = ""
            TTNNoOfShr.Text = "" : LBLShrAmt.Text = "" : LBLShareAmount.Text = ""
            TXTCertNo.Text = "" : TXTDistFrom.Text = "" : TXTDistTo.Text = ""
            TXTFromYr.Text = "" : TXTToYr.Text = "" : TXTDivRate.Text = "" : TXTDinAmt.Text = ""
            If ToolTxt.Value.Trim <> "N" Then TTBShrSales.Clear()
            HDNCusID.Value = "" : HDNImageHdn.Value = "" : HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = "" : HdnDynTlBrChange.Value = "" : HDNDisableAll.Value = ""
            DTXTBRSPrdId.Text = "" : TXTBRSPrdId.Text = ""
            DTXTBRSAcctID.Text = "" : TXTBRSAcctID.Text = "" : TXTProdID.Text = ""


        Catch
            ' Each method wraps its body in Try with a bare Throw, which rethrows the same
            ' exception with its original stack trace, so callers see errors unchanged.
            Throw
        End Try

    End Function
    Public Function FnClearParentFrmKeyCtls() As Object
        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Resets the key area: the fetch-transactions check box goes to False through FnSetBlnValue,
    ''' and the operation and transaction ID boxes are blanked. The entry fields are left alone.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try

            FnSetBlnValue(CHKCHKForIDH, False)
            DTXTOprID.Text = "" : TXTOprID.Text = "" : TTNInsGrpID.Text = ""

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Puts focus on the currency list, the first entry control, but only when it is enabled. A
    ''' child page and a stand-alone page take the same path, and when the list is disabled no focus
    ''' call is made.
    ''' </summary>
    Public Function FnFocusToFirstCtl()
        Try
            If IsChildPage Then
                If CBOCyID.Enabled = True Then
                    SetFocus("CBOCyID")
                End If
            Else
                If CBOCyID.Enabled = True Then
                    SetFocus("CBOCyID")
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets the enabled state of every entry control from one flag. IMGImage is an HTML control, so
    ''' its Disabled property gets the inverse of the flag.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            CBOCyID.Enabled = Enabled
            TXTBrID.Enabled = Enabled : TXTAcctID.Enabled = Enabled
            IMGImage.Disabled = Not Enabled : TTNNoOfShr.Enabled = Enabled
            LBLShrAmt.Enabled = Enabled : LBLShareAmount.Enabled = Enabled
            TXTCertNo.Enabled = Enabled : TXTDistFrom.Enabled = Enabled
            TXTDistTo.Enabled = Enabled : TTBShrSales.Enabled = Enabled
            TXTDivRate.Enabled = Enabled : TXTDinAmt.Enabled = Enabled

            ' The year fields take the same state as the rest, so they are open whenever the
            ' entry fields are open.
            TXTFromYr.Enabled = Enabled : TXTToYr.Enabled = Enabled
            TXTBRSPrdId.Enabled = Enabled : TXTBRSAcctID.Enabled = Enabled
            TXTProdID.Enabled = Enabled
            ' In modes "U", "H" and "V" the grid stays editable even when the rest of the entry
            ' controls are being disabled; in any other mode it follows the flag.
            If ToolTxt.Value.Trim = "U" Or ToolTxt.Value.Trim = "H" Or ToolTxt.Value.Trim = "V" Then
                TTBShrSales.EnableGrid = True
            Else
                TTBShrSales.EnableGrid = Enabled
            End If

        Catch
            Throw
        End Try

    End Function
    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Only the image button is touched, with the same inverse rule as in FnEnableCtls.
    ''' </summary>
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
            IMGImage.Disabled = Not Enabled
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try



        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Key controls pick the record; FnShowNonKeyFlds always gives them the opposite state to the
    ''' entry controls.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try


            CHKCHKForIDH.Enabled = Enabled : TXTOprID.Enabled = Enabled
            LBLBusnDt.Enabled = Enabled : TTNInsGrpID.Enabled = Enabled


        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Turns the find buttons beside the transaction ID and operation boxes on or off. It also
    ''' swaps their class between "find" and "finddisabled" so their look matches their state.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try


            Me.TTFTTNInsGrpID.Disabled = Not Enabled
            Me.TTFTXTOprID.Disabled = Not Enabled

            ' The class attribute is removed before it is added again, so the element ends up with
            ' the single class value set by this call, whatever it had before.
            Me.TTFTTNInsGrpID.Attributes.Remove("Class")
            Me.TTFTXTOprID.Attributes.Remove("Class")
            If Enabled = True Then
                Me.TTFTTNInsGrpID.Attributes.Add("Class", "find")
                Me.TTFTXTOprID.Attributes.Add("Class", "find")
            Else
                Me.TTFTTNInsGrpID.Attributes.Add("Class", "finddisabled")
                Me.TTFTXTOprID.Attributes.Add("Class", "finddisabled")
            End If

        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same pattern as FnEnableSubKeyCtls, applied to the branch and BRS product find buttons,
    ''' which belong to the entry side.
    ''' </summary>
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try


            Me.TTFTXTBrID.Disabled = Not Enabled
            Me.TTFTXTBRSPrdId.Disabled = Not Enabled

            Me.TTFTXTBrID.Attributes.Remove("Class")
            Me.TTFTXTBRSPrdId.Attributes.Remove("Class")
            If Enabled = True Then
                Me.TTFTXTBrID.Attributes.Add("Class", "find")
                Me.TTFTXTBRSPrdId.Attributes.Add("Class", "find")
            Else
                Me.TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                Me.TTFTXTBRSPrdId.Attributes.Add("Class", "finddisabled")
            End If

        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Only the set direction does anything: with SetXml True, the named column of row 0 of the
    ''' named table is copied into the Hdnxml hidden field; with False nothing changes. The table
    ''' must already have a row 0, or the row indexer throws.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)

        Try

            If (SetXml) Then Hdnxml.Value = dsFlds.Tables(TableName).Rows(0)(CtlName)

        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Brings dsFlds back to an empty record. Each of the four tables is given a row 0 if it has
    ''' none, then that row's columns are reset. All four tables and every listed column must
    ''' already exist in dsFlds.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            Dim objRow, objRowAddDet, objRowDef, objRowOMTask As DataRow
            ' Adding the row first lets the With block below always address Rows(0), even on a
            ' fresh data set.
            If (dsFlds.Tables("TBLCONTROL").Rows.Count <= 0) Then
                objRow = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(objRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("CHKForIDH") = "" : .Item("Image") = "" : .Item("ShareAmount") = ""
                .Item("BOXML") = ""
                ' Counters are reset to 0 rather than an empty string; InsGrpID and NoOfShr in the
                ' header table follow the same rule below.
                .Item("HdrCnt") = 0 : .Item("TotalXML") = "" : .Item("DeletedRec") = ""
                .Item("AppropReq") = "" : .Item("PendingApp") = "" : .Item("ActualApp") = ""
                .Item("BusnColumns") = "" : .Item("BusnHdnColumns") = ""
                .Item("GetGridRowsCnt") = 0 : .Item("OprBrID") = ""
                .Item("OprtnMode") = "" : .Item("TxnSrc") = "" : .Item("CusID") = "" : .Item("ImageHdn") = ""
            End With
            If (dsFlds.Tables("INT_tInstLdgrHdr").Rows.Count <= 0) Then
                objRowAddDet = dsFlds.Tables("INT_tInstLdgrHdr").NewRow()
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(objRowAddDet)
            End If
            With dsFlds.Tables("INT_tInstLdgrHdr").Rows(0)
                .Item("DOprID") = "" : .Item("OprID") = "" : .Item("BusnDt") = ""
                .Item("CyID") = "" : .Item("InsGrpID") = 0 : .Item("DBrID") = ""
                .Item("BrID") = "" : .Item("PrdID") = "" : .Item("AcctID") = ""
                .Item("NoOfShr") = 0 : .Item("ShrAmt") = "" : .Item("CertNo") = ""
                .Item("DistFrom") = "" : .Item("DistTo") = "" : .Item("FromYr") = ""
                .Item("ToYr") = "" : .Item("DivRate") = "" : .Item("DinAmt") = ""
                .Item("DBRSPrdId") = "" : .Item("BRSPrdId") = "" : .Item("ProdID") = ""
                .Item("BRSAcctID") = "" : .Item("DBRSAcctID") = ""
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                objRowDef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(objRowDef)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = "" : .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                objRowOMTask = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(objRowOMTask)
            End If
            ' TBLOMTASK only gets its row guaranteed here; resetting its columns is left to
            ' ProcClearOMTaskDS, which receives the whole data set.
            Me.ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Switches the page between key mode and entry mode. Example with ShwNonKeyflds True on a
    ''' stand-alone page: entry controls and their find buttons are enabled, key controls and their
    ''' find buttons are disabled, and focus goes to CBOCyID. With False the states swap and focus
    ''' goes to TXTOprID. Pass IsSetFocus False to change states without moving focus.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)

        Try
            ' On a child page every parent-frame method is sent False, whatever the mode.
            If IsChildPage Then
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
            If IsSetFocus Then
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
    ''' Mirror of FnFocusToFirstCtl for key mode: focus goes to the operation ID box only when it is
    ''' enabled, with the same path for child and stand-alone pages.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            If IsChildPage Then
                If (TXTOprID.Enabled = True) Then
                    SetFocus("TXTOprID")
                End If
            Else
                If (TXTOprID.Enabled = True) Then
                    SetFocus("TXTOprID")
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Configures the share-sales grid from the BRS product ID box before building it: every
    ''' property is set first, then FnCreateCtrls and FnBuildGrdProp are called in that order.
    ''' Currency, account and branch come from the page, and business date and operating branch come
    ''' from the session. Menu and screen IDs are the first and second values held in
    ''' HdnPageQryStrVal.
    ''' </summary>
    Public Function FnLoadBsnsOptns() As Object

        Try
            With TTBShrSales
                ' Product "66" runs operation "53" with product "66", and product "68" runs
                ' operation "61" with product "68". Any other value, an empty box included, falls
                ' to operation "53" with product "68"; for example, typing "70" builds the grid as
                ' operation "53" for product "68".
                If TXTBRSPrdId.Text.ToString() = "66" Then
                    ' CBOCyID must have a selected item here, since SelectedItem is read without a
                    ' check.
                    .Currency = CBOCyID.SelectedItem.Value.ToString()
                    .Operation = "53"
                    .GetAcctID = TXTBRSAcctID.Text.ToString()
                    .GetPrdID = "66"
                    .BrID = TXTBrID.Text.ToString()
                    .GetBusnsDt = Session("evBusnsDt")
                    .GetOprBrID = Session("evBrID")
                    .GetMnuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
                    .ScreenID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    .FnCreateCtrls()
                    .FnBuildGrdProp()

                ElseIf TXTBRSPrdId.Text.ToString() = "68" Then
                    .Currency = CBOCyID.SelectedItem.Value.ToString()
                    .Operation = "61"
                    .GetAcctID = TXTBRSAcctID.Text.ToString()
                    .GetPrdID = "68"
                    .BrID = TXTBrID.Text.ToString()
                    .GetBusnsDt = Session("evBusnsDt")
                    .GetOprBrID = Session("evBrID")
                    .GetMnuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
                    .ScreenID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    .FnCreateCtrls()
                    .FnBuildGrdProp()

                Else
                    .Currency = CBOCyID.SelectedItem.Value.ToString()
                    .Operation = "53"
                    .GetAcctID = TXTBRSAcctID.Text.ToString()
                    .GetPrdID = "68"
                    .BrID = TXTBrID.Text.ToString()
                    .GetBusnsDt = Session("evBusnsDt")
                    .GetOprBrID = Session("evBrID")
                    .GetMnuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
                    .ScreenID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    .FnCreateCtrls()
                    .FnBuildGrdProp()

                End If

            End With
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Queues browser script that runs FnAppropriate on the grid when the page loads. If the grid's
    ''' ShowPending is "Y", it also queues FnShowPendingDet. The grid's account, product and branch
    ''' are then refreshed, with the product taken from the HDNPrdID hidden field rather than the
    ''' BRS product box.
    ''' </summary>
    Private Function FnCallAppropriation()
        Try
            Dim Script As String
            Script = "<SCRIPT language='javascript'>function OnLoad(){" _
             + "FnAppropriate('','TTBShrSales');} OnLoad()</SCRIPT>"
            ' The two scripts use the distinct keys "Approp" and "Pending", because a startup
            ' script whose key is already registered on the page is not added again.
            Me.RegisterStartupScript("Approp", Script)
            TTBShrSales.GetAcctID = TXTBRSAcctID.Text.ToString
            Dim PScript As String
            If TTBShrSales.ShowPending = "Y" Then
                PScript = "<SCRIPT language='javascript'>function OnLoad(){" _
                + "FnShowPendingDet('TTBShrSales');} OnLoad()</SCRIPT>"
                Me.RegisterStartupScript("Pending", PScript)
            End If
            With TTBShrSales
                .GetAcctID = TXTBRSAcctID.Text.ToString
                .GetPrdID = HDNPrdID.Value.ToString
                .BrID = TXTBrID.Text.ToString
            End With

        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Sends the whole page record to the server. FnAssignToDataset copies the controls into
    ''' dsFlds, evDateTime is stamped, and dsFlds is turned into XML for objOMan.FnSetToDB. The XML
    ''' in the second element of its reply is merged back into dsFlds, the first element is returned
    ''' to the caller, and FnExecuteTask then acts on any task names left in the data set.
    ''' </summary>
    Public Function FnExecuteValues()
        Try


            Dim strout() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)

            ' blnAllowOverride is passed along unchanged; StrErrMsg collects any message from
            ' building the XML.
            strout = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), _
            blnAllowOverride)
            ' The reply must be merged before FnExecuteTask runs, because evTaskName is read from
            ' the updated data set.
            objXmlMsg.FuncGetXMLString(strout(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = strout(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Follows the same steps and calls as FnExecuteValues, including FnSetToDB; only the function
    ''' name differs.
    ''' </summary>
    Public Function FnPrintValues()
        Try


            Dim strout() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)

            strout = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), _
            blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strout(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = strout(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Like FnExecuteValues, but the record goes to objOMan.FnCallFrmUIEvent together with the
    ''' control and event names. The reply is merged into dsFlds and its first element is returned
    ''' in the same way.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try


            Dim strout() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)

            strout = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, _
            dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strout(1), ColnEntVar, dsFlds, StrRtnErrMsg, _
            StrDetXmlSchema)
            FnUIEventRtnFuncs = strout(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Unlike the other server calls, it skips FnAssignToDataset, so dsFlds is sent as it stands,
    ''' without reading the controls.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try


            Dim strout() As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)

            strout = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds _
            , StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strout(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strout(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Splits a pipe-separated list of task names. With a function name, it returns client script
    ''' calling that function once per task; for example, "TskA|TskB" with "FnExecuteTasks" gives
    ''' "FnExecuteTasks('TskA');FnExecuteTasks('TskB');". With an empty function name, it runs each
    ''' task on the server through FnExeCuteServerTasks and returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim strToken() As String
            strToken = Split(Value, "|")
            Dim iCnt As Integer
            For iCnt = 0 To strToken.Length - 1
                If FnName <> "" Then
                    ' Continue For skips the server call, so one pass either builds script or runs
                    ' server tasks, never both.
                    FnSplitTaskGrp = FnSplitTaskGrp + FnName + "('" + strToken(iCnt) + "');"
                    Continue For
                End If
                Me.FnExeCuteServerTasks(strToken(iCnt))
            Next
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads evTaskName from the data set and keeps it in ViewState. When it is not empty, the
    ''' method registers client script that calls FnExecuteTasks for each task and runs the same
    ''' tasks on the server. It then stores the entity columns with AsgnEntColintoStorage. An empty
    ''' task name does nothing.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try


            Dim strScript As String
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If ViewState("ScrTaskName") <> "" Then
                strScript = "<SCRIPT language='javascript'>" + Me.FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") + "</SCRIPT>"
                ' With IsFromPB True the script goes under "DefaultExecuteTask", a different key
                ' from "ExecuteTask", so both can be registered in the same request.
                If Not IsFromPB Then
                    Me.RegisterStartupScript("ExecuteTask", strScript)
                Else
                    Me.RegisterStartupScript("DefaultExecuteTask", strScript)
                End If
                ' The task list is split a second time, with no function name, so each task also
                ' runs on the server after its client script has been queued.
                Me.FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                Me.AsgnEntColintoStorage()
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns a fixed XML list that pairs each page control name with its caption, one Table
    ''' element per control inside a DETAIL root. A new control caption needs another Table element
    ''' with the same two child tags.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>  " + _
"<Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  " + _
"</Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  " + _
"</Table>  <Table>    <PageCtlName>BusnDt</PageCtlName>    <PageCtlCaption>Business Date</PageCtlCaption>  " + _
"</Table>  <Table>    <PageCtlName>CertNo</PageCtlName>    <PageCtlCaption>Certificate No.</PageCtlCaption>  " + _
"</Table>  <Table>    <PageCtlName>CHKForIDH</PageCtlName>    <PageCtlCaption>Fetch Transactions</PageCtlCaption>  " + _
"</Table>   <Table>    <PageCtlName>FromYr</PageCtlName>    <PageCtlCaption>FromYear</PageCtlCaption>  " + _
"</Table>   <Table>    <PageCtlName>ToYr</PageCtlName>    <PageCtlCaption>ToYear</PageCtlCaption>  " + _
"</Table>  <Table>    <PageCtlName>CusID</PageCtlName>    <PageCtlCaption>CusID</PageCtlCaption>  " + _
"</Table>  <Table>    <PageCtlName>CyID</PageCtlName>    <PageCtlCaption>Currency ID</PageCtlCaption>  " + _
"</Table>   <Table>    <PageCtlName>DivRate</PageCtlName>    <PageCtlCaption>DividendRate</PageCtlCaption>  " + _
"</Table>   <Table>    <PageCtlName>DinAmt</PageCtlName>    <PageCtlCaption>DividendAmount</PageCtlCaption>  " + _
 "</Table> <Table>    <PageCtlName>DistFrom</PageCtlName>    <PageCtlCaption>DistFrom</PageCtlCaption>  " + _
"</Table>  <Table>    <PageCtlName>DistTo</PageCtlName>    <PageCtlCaption>DistTo</PageCtlCaption>  " + _
"</Table>  <Table>    <PageCtlName>Image</PageCtlName>    <PageCtlCaption>Image</PageCtlCaption>  " + _
"</Table>  <Table>    <PageCtlName>ImageHdn</PageCtlName>    <PageCtlCaption>ImageHdn</PageCtlCaption>  " + _
"</Table>  <Table>    <PageCtlName>InsGrpID</PageCtlName>    <PageCtlCaption>Transaction ID</PageCtlCaption>  " + _
"</Table>  <Table>    <PageCtlName>NoOfShr</PageCtlName>    <PageCtlCaption>No. Of Shares</PageCtlCaption>  " + _
"</Table>  <Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>OprBrID</PageCtlCaption>  " + _
"</Table>  <Table>    <PageCtlName>OprID</PageCtlName>    <PageCtlCaption>Busns. Operation</PageCtlCaption>  " + _
"</Table>  <Table>    <PageCtlName>OprtnMode</PageCtlName>    <PageCtlCaption>OprtnMode</PageCtlCaption>  " + _
"</Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Share Sales</PageCtlCaption>  " + _
"</Table>  <Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>PrdID</PageCtlCaption>  " + _
"</Table>  <Table>    <PageCtlName>ShareAmount</PageCtlName>    <PageCtlCaption>ShareAmount</PageCtlCaption>  " + _
"</Table>  <Table>    <PageCtlName>ShrAmt</PageCtlName>    <PageCtlCaption>Per Share Amount</PageCtlCaption>  " + _
"</Table>  <Table>    <PageCtlName>ShrSales</PageCtlName>    <PageCtlCaption>ShrSales</PageCtlCaption>  " + _
"</Table>  <Table>    <PageCtlName>TxnSrc</PageCtlName>    <PageCtlCaption>TxnSrc</PageCtlCaption>  " + _
"</Table><Table> <PageCtlName>TxnAmount</PageCtlName>    <PageCtlCaption>Transaction Amount</PageCtlCaption>  " + _
"</Table><Table> <PageCtlName>ShareCapital</PageCtlName>    <PageCtlCaption>Share Capital</PageCtlCaption>  </Table> " + _
"<Table>    <PageCtlName>BRSAcctID</PageCtlName>    <PageCtlCaption>BRS A/C ID</PageCtlCaption>  " + _
"</Table>  <Table>    <PageCtlName>BRSPrdId</PageCtlName>    <PageCtlCaption>BRS Product ID</PageCtlCaption>  " + _
"</Table> <Table>    <PageCtlName>ProdID</PageCtlName>    <PageCtlCaption>Product ID</PageCtlCaption>  " + _
"</Table> </DETAIL>"
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs a single server-side task by name; names not matched by a Case pass through without any
    ''' action.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

        Try


            Select Case TaskName
                Case "TskEditKeyFields"

            End Select
        Catch
            Throw
        End Try

    End Function
End Class
