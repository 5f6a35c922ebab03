' Drives the share purchase entry page's control states and its round trips to the operation
' manager. Enable and disable helpers switch key controls such as TXTOprID and TTNInsGrpID against
' the detail controls, and FnShowNonKeyFlds always moves the two sets in opposite directions and
' then sets focus. The server calls share one pattern: page values go into the dsFlds dataset, the
' dataset is serialised to XML for objOMan, element 1 of the reply is merged back into dsFlds, and
' element 0 goes back to the caller. FnExecuteTask then reads the task list from the evTaskName
' column and runs it both as client startup script and through the server task dispatcher.
' FnClearDataset resets the dataset so that each table has the row 0 that the other methods read.
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTGlobal
Imports System.Xml
Imports System.Text.RegularExpressions

Partial Public Class UL_SharePurchase_Add
    Inherits System.Web.UI.Page

#Region "Page Level Variables"

#End Region

#Region "Page Controls"

#End Region

#Region "Form Entry Control Setting"

    ''' <summary>
    ''' Only the image control is toggled here. It is an HTML control, so the flag is inverted into
    ''' its Disabled property instead of being set on Enabled.
    ''' </summary>
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
            'Add buttons
            IMGImage.Disabled = Not Enabled
        Catch ex As Exception
            ' Rethrows the original exception unchanged so that callers such as the TTNNoOfShr
            ' handler below can publish it and redirect. The same catch-and-rethrow pattern
            ' repeats in every method of this file.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' FnShowNonKeyFlds calls this alongside the other parent-form helpers. The body sets no
    ''' controls, so any flag value leaves the page as it is.
    ''' </summary>
    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
            'Add Parent Form Key fields
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' FnShowNonKeyFlds passes the opposite of its non-key flag here. These identifying controls
    ''' are therefore locked while the detail fields are editable, and the reverse.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            'Add Enable/Disable Key Fields

            CHKCHKForIDH.Enabled = Enabled
            TXTOprID.Enabled = Enabled

            ' Labels take no input, so this only changes how the business date is rendered next to
            ' the key inputs.
            LBLBusnDt.Enabled = Enabled

            TTNInsGrpID.Enabled = Enabled

        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
            'Add Parent Form Child Key fields
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The sub-key find controls are HTML controls. The Disabled flag blocks clicks, and the CSS
    ''' class is swapped so that their look matches their state.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            'Add Enable/Disable Key Fields for child group
            TTFTTNInsGrpID.Disabled = Not Enabled
            TTFTXTOprID.Disabled = Not Enabled
            ' Removing the class first leaves exactly one class value, either find or
            ' finddisabled, whatever state the control was in before.
            TTFTTNInsGrpID.Attributes.Remove("Class")
            TTFTXTOprID.Attributes.Remove("Class")
            ' Example: with Enabled = False both find controls end up disabled with class
            ' finddisabled. With True they get class find and can be clicked.
            If Enabled = True Then

                TTFTTNInsGrpID.Attributes.Add("Class", "find")
                TTFTXTOprID.Attributes.Add("Class", "find")
            Else

                TTFTTNInsGrpID.Attributes.Add("Class", "finddisabled")
                TTFTXTOprID.Attributes.Add("Class", "finddisabled")
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
            'Add Parent Form Child fields
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The account find control follows the non-key flag directly. FnShowNonKeyFlds passes
    ''' ShwNonKeyflds straight through, so it is usable exactly when the detail fields are.
    ''' </summary>
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
            'Add Enable/Disable  fields for child group
            TTFTXTAcctID.Disabled = Not Enabled
            TTFTXTAcctID.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTAcctID.Attributes.Add("Class", "find")
            Else
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' With SetXml True, column CtlName of row 0 of table TableName is copied into Hdnxml; with
    ''' False, Hdnxml is left as it is. Example: ("BOXML", "TBLCONTROL", True) puts the BOXML text
    ''' from TBLCONTROL row 0 into the hidden field. Row 0 has to exist, which FnClearDataset
    ''' ensures.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                ' CStr raises an error on a DBNull column value rather than returning an empty
                ' string. The column therefore has to hold a string, as FnClearDataset leaves it.
                Hdnxml.Value = CStr(dsFlds.Tables(TableName).Rows(0).Item(CtlName))
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Clear/Clean Controls"
    ''' <summary>
    ''' Puts the dataset back into a blank state for a new entry. Each of the four tables gets a row
    ''' 0 if it has none, and that row's columns are then reset, so later reads of Rows(0) do not
    ''' fail on an empty table.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            'Cleaning the dataset
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                'No rows exists in the table
                'Add a row and assign values for primary key fields
                Dim drControl As DataRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drControl)
            End If
            ' The counters HdrCnt and GetGridRowsCnt are set to 0, and every other control column
            ' here is set to an empty string.
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("CHKForIDH") = ""
                .Item("Image") = ""
                .Item("ShareAmount") = ""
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
                .Item("OprBrID") = ""
                .Item("OprtnMode") = ""
                .Item("TxnSrc") = ""
                .Item("ImageHdn") = ""
                .Item("CusID") = ""
            End With
            'primary key field should not be empty

            If dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows.Count <= 0 Then
                'No rows exists in the table    
                'Add a row and assign values for primary key fields
                Dim drGroup As DataRow = dsFlds.Tables("CUS_tShrInstLdgrHdr").NewRow
                dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows.Add(drGroup)
            End If

            ' InsGrpID and NoOfShr are reset to 0; the remaining header columns are reset to empty
            ' strings.
            With dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows(0)
                .Item("DOprID") = ""
                .Item("OprID") = ""
                .Item("BusnDt") = ""
                .Item("CyID") = ""
                .Item("InsGrpID") = 0
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("PrdID") = ""
                .Item("DAcctID") = ""
                .Item("AcctID") = ""
                .Item("NoOfShr") = 0
                .Item("ShrAmt") = ""
                .Item("CertNo") = ""
                .Item("DistFrom") = ""
                .Item("DistTo") = ""
            End With
            'primary key field should not be empty

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                'No rows exists in the table
                'Add a row and assign values for primary key fields
                Dim drControlDef As DataRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drControlDef)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With

            ' TBLOMTASK gets its row here, but this method resets none of its columns. Its
            ' contents are handed to ProcClearOMTaskDS below.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                'No rows exists in the table
                'Add a row and assign values for primary key fields
                Dim drTask As DataRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drTask)
            End If

            '<Summary>
            'To Clear the TBLOMTASK data from dataset
            'On UL and Load Functions
            '</Summary>
            ProcClearOMTaskDS(dsFlds)
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

#Region "Function To Show the Non Key and Key Fields Based on Condition"

    ''' <summary>
    ''' Switches the page between key entry and detail entry. Example: with ShwNonKeyflds True on a
    ''' stand-alone page, the parent and current non-key controls are enabled, both sets of key
    ''' controls are disabled, and focus goes to the first detail control. False does the reverse
    ''' and focuses through FnFocusToFirstKCtl.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' A child page disables every parent-form control group whatever the flag is, so only
            ' its own controls follow ShwNonKeyflds.
            If IsChildPage = True Then
                'Hide parent window fields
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


            'Show current controller's Non Key fields 
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)

            'Hide current controller's Key fields
            FnEnableKeyCtls(Not (ShwNonKeyflds))
            FnEnableSubKeyCtls(Not (ShwNonKeyflds))
            ' Passing IsSetFocus False lets a caller change which controls are enabled without
            ' moving the cursor.
            If IsSetFocus = True Then
                If ShwNonKeyflds = True Then
                    FnFocusToFirstCtl()
                Else
                    'Set focus to first key fields
                    FnFocusToFirstKCtl()
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Focus To First Key Control/Non Key Control based  )On Process Mode"
    ''' <summary>
    ''' Focus goes to TXTOprID only while that control is enabled; when the key fields are locked,
    ''' the call does nothing. The child-page branch and the stand-alone branch behave the same way.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        'Add Focus to the appropriate control

        Try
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
#End Region

#Region "Business Option Controller"
    ''' <summary>
    ''' Pushes the current page values into the TTBShrPurchase business-options control before it
    ''' builds its controls and grid properties. FnCreateCtrls and FnBuildGrdProp then run with the
    ''' latest currency, operation, account, product and branch.
    ''' </summary>
    Public Function FnLoadBsnsOptns()
        Try
            With TTBShrPurchase
                ' SelectedItem is Nothing when the currency list has no selection. This line then
                ' throws, and the exception is rethrown to the caller.
                .Currency = CBOCyID.SelectedItem.Value.ToString
                .Operation = TXTOprID.Text.ToString
                .GetAcctID = TXTAcctID.Text.ToString
                .GetPrdID = HDNPrdID.Value.ToString
                .BrID = TXTBrID.Text.ToString
                ' The business date and the operating branch come from session values, not from
                ' page controls.
                .GetBusnsDt = CStr(Session("evBusnsDt"))
                .GetOprBrID = CStr(Session("evBrID"))
                ' The menu ID and the screen ID are read from positions 1 and 2 of the packed
                ' query-string value held in HdnPageQryStrVal.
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
    ''' Queues client script for the appropriation call. When the options control reports
    ''' ShowPending as "Y", it also queues a second script for pending details. Each script defines
    ''' OnLoad and calls it at once when the browser loads the page.
    ''' </summary>
    Private Function FnCallAppropriation()


        Try
            ' to call Authorize Control Transactions

            Dim StrScript As String = "<SCRIPT language='javascript'>" & _
                                        "function OnLoad(){FnAppropriate('','TTBShrPurchase');}" & _
                                         " OnLoad()</SCRIPT>"
            ' Startup scripts are keyed, so "Approp" and "Pending" register separately.
            ' Registering the same key a second time in one request is ignored.
            RegisterStartupScript("Approp", StrScript)
            TTBShrPurchase.GetAcctID = TXTAcctID.Text.ToString

            Dim strScriptPending As String
            ' Only the exact string "Y" queues the pending script; any other value, including an
            ' empty one, skips it.
            If TTBShrPurchase.ShowPending = "Y" Then 'Showing pending details thru options
                strScriptPending = "<SCRIPT language='javascript'>" & _
                                                "function OnLoad(){FnShowPendingDet('TTBShrPurchase');}" & _
                                                 " OnLoad()</SCRIPT>"
                RegisterStartupScript("Pending", strScriptPending)
            End If
            With TTBShrPurchase
                .GetAcctID = TXTAcctID.Text.ToString
                .GetPrdID = HDNPrdID.Value.ToString
                .BrID = TXTBrID.Text.ToString
            End With
        Catch
            Throw
        End Try

    End Function
#End Region

#Region "Execute Push Button Events"
    ''' <summary>
    ''' Submits the form. It copies the controls into dsFlds, stamps evDateTime, serialises dsFlds
    ''' to XML and sends it to objOMan.FnSetToDB. Element 1 of the reply is XML merged back into
    ''' dsFlds, element 0 becomes this function's result, and FnExecuteTask then runs any tasks
    ''' named in the dataset.
    ''' </summary>
    Public Function FnExecuteValues()
        'Executing Values
        Dim arrInputPrms(), strOMReqXml As String
        Try
            FnAssignToDataset()
            'To replace with the current Date time
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strOMReqXml = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            arrInputPrms = objOMan.FnSetToDB(strOMReqXml, blnAllowOverride)
            'Function to append XML values into DataSet object
            StrErrMsg = objXmlMsg.FuncGetXMLString(arrInputPrms(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = arrInputPrms(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Print Values function"

    ''' <summary>
    ''' Makes the same round trip as FnExecuteValues, including the evDateTime stamp and the
    ''' FnSetToDB call. Here the serialised request XML is held in IsErrReq.
    ''' </summary>
    Public Function FnPrintValues()
        'Print Values

        Dim arrInputPrms(), IsErrReq As String
        Try
            FnAssignToDataset()
            'To replace with the current Date time
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            IsErrReq = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            arrInputPrms = objOMan.FnSetToDB(IsErrReq, blnAllowOverride)
            'Function to append XML values into DataSet object
            StrErrMsg = objXmlMsg.FuncGetXMLString(arrInputPrms(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = arrInputPrms(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "UI Event Returns Function Values"
    ''' <summary>
    ''' Runs a server-side UI event: the current form is serialised and sent to
    ''' objOMan.FnCallFrmUIEvent together with the control name and the event name. Unlike the
    ''' submit path, evDateTime is not restamped. The returned element 0 is what the TTNNoOfShr
    ''' handler compares with "-1".
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        'UI event return values
        Dim arrInputPrms() As String
        Try
            FnAssignToDataset()
            arrInputPrms = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            'Function to append XML values into DataSet object
            StrErrMsg = objXmlMsg.FuncGetXMLString(arrInputPrms(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = arrInputPrms(0)
            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function
#End Region

#Region "Page Initialisation Functions"

    ''' <summary>
    ''' Sends dsFlds as it stands, without calling FnAssignToDataset first, to objOMan.FnInitPage.
    ''' It then merges the reply and runs any returned tasks, and its result is element 0 of the
    ''' reply.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        'This function is used for page preparation. For Ex: to instantiate the objects
        Dim arrInputPrms() As String
        Try
            arrInputPrms = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            'Function to append XML values into DataSet object
            StrErrMsg = objXmlMsg.FuncGetXMLString(arrInputPrms(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = arrInputPrms(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Task group specific functions"

    ''' <summary>
    ''' Splits a pipe-separated task list and either builds a client call string or dispatches each
    ''' task on the server. Example: Value "TskA|TskB" with FnName "FnExecuteTasks" returns
    ''' "FnExecuteTasks('TskA');FnExecuteTasks('TskB');". When FnName is empty, each name goes to
    ''' FnExeCuteServerTasks and StrFn is never assigned, so Nothing is returned.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Dim StrFn As String
        Dim arrTask() As String
        Try
            'Splits the task group and executes each task with the appropriate function
            Dim IntIndex As Integer
            Dim i As Integer

            ' A trailing or doubled pipe produces an empty element. That element becomes
            ' FnExecuteTasks('') on the client, or an empty task name on the server.
            arrTask = Split(Value, "|")
            IntIndex = arrTask.Length - 1

            For i = 0 To IntIndex
                If FnName <> "" Then 'Used to call the javascript function defined inside the aspx page
                    StrFn = StrFn & FnName & "('" & arrTask(i) & "');"
                Else 'Used to call the server functions
                    FnExeCuteServerTasks(arrTask(i))
                End If
            Next

            Return StrFn
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads the task list from evTaskName and keeps it in ViewState so that it survives the
    ''' postback. When the list is not empty, it registers the client calls and then runs the same
    ''' list on the server. IsFromPB chooses the script key, so a push-button run and an event run
    ''' in one request register as two scripts and neither is dropped.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String

        Dim StrScript As String
        Try
            'Executing task
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If ViewState("ScrTaskName") <> "" Then
                StrScript = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", StrScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrScript)
                End If

                ' This server pass completes while the response is still being built, so server
                ' tasks take effect before the browser runs the queued client calls.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                ' AsgnEntColintoStorage runs only when a task list was present.
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Captions are keyed by bare field names such as AcctID, not by control IDs such as TXTAcctID.
    ''' Most of these names match the dataset column names that FnClearDataset resets.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        'This Function, returns a sting that contains the captions (with the ctl ids) for error msg  display in the client side  (js called)
        Try
            Return "<DETAIL>" & _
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
                        "    <PageCtlCaption>Busns. Date</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>CertNo</PageCtlName>" & _
                        "    <PageCtlCaption>Certificate No.</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>CHKForIDH</PageCtlName>" & _
                        "    <PageCtlCaption>Fetch Transactions</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>CusID</PageCtlName>" & _
                        "    <PageCtlCaption>CusID</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>CyID</PageCtlName>" & _
                        "    <PageCtlCaption>Currency ID</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>DistFrom</PageCtlName>" & _
                        "    <PageCtlCaption>Distinct From</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>DistTo</PageCtlName>" & _
                        "    <PageCtlCaption>Distinct To</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>Image</PageCtlName>" & _
                        "    <PageCtlCaption>Image</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>ImageHdn</PageCtlName>" & _
                        "    <PageCtlCaption>ImageHdn</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>InsGrpID</PageCtlName>" & _
                        "    <PageCtlCaption>Transaction ID</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>NoOfShr</PageCtlName>" & _
                        "    <PageCtlCaption>No. Of Shares</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>OprBrID</PageCtlName>" & _
                        "    <PageCtlCaption>OprBrID</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>OprID</PageCtlName>" & _
                        "    <PageCtlCaption>Busns. Operation</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>OprtnMode</PageCtlName>" & _
                        "    <PageCtlCaption>OprtnMode</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>PGCaption</PageCtlName>" & _
                        "    <PageCtlCaption>Share Purchase</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>PrdID</PageCtlName>" & _
                        "    <PageCtlCaption>PrdID</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>ShareAmount</PageCtlName>" & _
                        "    <PageCtlCaption>ShareAmount</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>ShrAmt</PageCtlName>" & _
                        "    <PageCtlCaption>Per Share Amount</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>ShrPurchase</PageCtlName>" & _
                        "    <PageCtlCaption>ShrPurchase</PageCtlCaption>" & _
                        "  </Table>" & _
                        "  <Table>" & _
                        "    <PageCtlName>TxnSrc</PageCtlName>" & _
                        "    <PageCtlCaption>TxnSrc</PageCtlCaption>" & _
                        "  </Table>" & _
                        "<Table>" & _
                        " <PageCtlName>TxnAmount</PageCtlName>" & _
                        "    <PageCtlCaption>Transaction Amount</PageCtlCaption>" & _
                        "  </Table>" & _
                        "<Table>" & _
                        " <PageCtlName>ShareCapital</PageCtlName>" & _
                        "    <PageCtlCaption>Share Capital</PageCtlCaption>" & _
                        "  </Table>" & _
                         "</DETAIL>"

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Task names are compared exactly against the Case arms. A name with no arm, and
    ''' TskEditKeyFields with its empty arm, leave the page unchanged.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Try
            'Executing task
            Select Case TaskName
                Case "TskEditKeyFields"

            End Select
        Catch
            Throw
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Runs when the share count changes, sending the field's name and the event name to the server
    ''' through FnUIEventRtnFuncs. A reply other than "-1" shows the ToolTxt message and loads the
    ''' task group. A reply of "-1" reloads the controls from dsFlds, applies the returned session
    ''' values, runs any special script and moves focus to the account field.
    ''' </summary>
    Private Sub TTNNoOfShr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TTNNoOfShr.TextChanged
        Dim StrEventRes As Object
        Dim StrScript As String
        Try
            ' Adds the client attribute again, so the rendered field carries the fnOnProcessStart
            ' call after this postback too.
            TTNNoOfShr.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            StrEventRes = FnUIEventRtnFuncs("TTNNoOfShr", "TextChanged")
            If StrEventRes <> "-1" Then
                ' The flag and the source control name are packed into one value separated by #,
                ' which gives "True#TTNNoOfShr".
                ViewState("IsFromEvent") = "True#" & "TTNNoOfShr"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()

                ' evOMSplValue holds ready-made script, and an empty value registers nothing.
                If FnRtnColValue("evOMSplValue") <> "" Then StrScript = FnRtnColValue("evOMSplValue") : RegisterStartupScript("TTNNoOfShr", StrScript)
                SetFocus("TXTAcctID")
            End If
        Catch ex As Exception
            ' An error from any step here is published, turned into a message stored in the
            ' session for the error page, and followed by a redirect to that page. This handler
            ' therefore does not rethrow.
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
