' Drives a share closure page: it switches the form between key-entry mode and detail mode, resets
' the page DataSet, and feeds form values into the TTBShrClose control. Each server round trip
' runs in the same order. The form is written into dsFlds, evDateTime is stamped, dsFlds and
' ColnEntVar are serialized to XML for objOMan, the reply XML is parsed back into the same
' objects, and FnExecuteTask then acts on the returned evTaskName. Task names become client script
' calls and are also dispatched on the server.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports System.Web.Services
Imports System.Web.Script.Serialization
Imports TTTEXT
Imports TTComboBox
Imports TTPANELGRP
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTXMLMessage
Imports THEMEPROCBFRW.FRW.TTSearch.SearchGrid
Imports WELNONO.OM_CustInfo

Partial Public Class UL_ShareClosure_Add
    Inherits System.Web.UI.Page

#Region "Array Business Initialization"

    ''' <summary>
    ''' Receives the error text from each FuncGetXMLString parse of a server reply.
    ''' </summary>
    Dim StrRtnErrMsg As String
    ''' <summary>
    ''' Passed with every reply parse alongside dsFlds and ColnEntVar.
    ''' </summary>
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Holds the TBLCONTROL, CUS_tShrInstLdgrHdr, TBLCONTROLDEF and TBLOMTASK tables;
    ''' FnClearDataset assumes all four already exist.
    ''' </summary>
    Dim dsFlds As DataSet
    ''' <summary>
    ''' Serialized together with dsFlds on every server call and refilled from each reply.
    ''' </summary>
    Dim ColnEntVar() As Collection
    ''' <summary>
    ''' When set, FnShowNonKeyFlds disables every parent-frame control group whatever mode is
    ''' requested.
    ''' </summary>
    Dim IsChildPage As Boolean

#End Region

    ''' <summary>
    ''' FnLoadBsnsOptns reads positions 1 and 2 of this value through FnRetPageHdnVal to get the
    ''' menu and screen IDs.
    ''' </summary>
    Protected WithEvents HdnPageQryStrVal As HtmlInputHidden

#Region "User Defined Function"

    '''Server Side Functions
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        ' Only the image zoom button is toggled; Disabled is the inverse of Enabled.
        Try


            '''Zoom Buttons
            IMGImage.Disabled = Not Enabled

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' There are no parent-frame key controls to act on, so the call from FnShowNonKeyFlds has no
    ''' effect.
    ''' </summary>
    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try


        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Key fields are enabled only in key-entry mode, because FnShowNonKeyFlds always passes the
    ''' opposite of the detail-mode flag.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try

            '''Panel Control
            CHKCHKForIDH.Enabled = Enabled
            TXTOprID.Enabled = Enabled
            LBLBusnDt.Enabled = Enabled

            '''Tab Page Controls
            TTNInsGrpID.Enabled = Enabled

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
    ''' Toggles the find buttons for the transaction ID and operation fields and restyles them
    ''' through their CSS class.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try

            '''Different Buttons
            TTFTTNInsGrpID.Disabled = Not Enabled
            TTFTXTOprID.Disabled = Not Enabled

            '''Class Changes For the DIFF Buttons
            TTFTTNInsGrpID.Attributes.Remove("Class")
            TTFTXTOprID.Attributes.Remove("Class")

            '''Disable and Enable Sub Key Control Based on the Condition


            If Enabled Then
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

    ''' <summary>
    ''' Has no parent-frame sub controls to act on.
    ''' </summary>
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try


        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Toggles the branch and account find buttons in step with the detail fields, using the same
    ''' remove-then-add class swap.
    ''' </summary>
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try


            '''Different Buttons
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled


            '''Class Changes For the DIFF Buttons
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")


            '''Disable and Enable Sub Control Based on the Condition


            If Enabled Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find")

            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")

            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only the set path exists: when SetXml is true, column CtlName of row 0 is copied into
    ''' Hdnxml, otherwise nothing happens.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try


            If SetXml Then
                ' Throws if the table has no rows or the column is unknown, because Rows(0) and
                ' the column lookup are not guarded; the Catch rethrows.
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0)(CtlName)
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Leaves each of the four tables with a row 0 and blanks its fields; counters and IDs become 0
    ''' and everything else becomes an empty string.
    ''' </summary>
    Public Function FnClearDataset()
        Dim drTBLCONTROL As DataRow
        Dim drCUS_tShrInstLdgrHdr As DataRow
        Dim DRTBLCONTROLDEF As DataRow
        Dim DrTBLOMTASK As DataRow
        Try
            ' Adding a blank row when the table is empty is what makes the Rows(0) access below
            ' always valid.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drTBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drTBLCONTROL)
            End If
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
            If dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows.Count <= 0 Then
                drCUS_tShrInstLdgrHdr = dsFlds.Tables("CUS_tShrInstLdgrHdr").NewRow()
                dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows.Add(drCUS_tShrInstLdgrHdr)
            End If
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
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                DRTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(DRTBLCONTROLDEF)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            ' The task row is only created here; its fields are reset by ProcClearOMTaskDS.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then

                DrTBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(DrTBLOMTASK)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Switches between modes. With True on a non-child page, the detail and sub controls are
    ''' enabled and the key and sub-key controls disabled, so the InsGrpID and OprID find buttons
    ''' get "finddisabled" while the BrID and AcctID buttons get "find". Focus then goes to the
    ''' first detail control. False reverses all of this.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' A child page locks every parent-frame group in both modes.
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
    ''' Focus is set only while TXTOprID is enabled, so in detail mode no key control takes focus.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            '''Focus to the first control 
            If IsChildPage Then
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
    ''' Copies the currency, operation, account, product and branch from the form, plus the business
    ''' date and operator branch from session, into TTBShrClose before it builds its controls and
    ''' grid.
    ''' </summary>
    Public Function FnLoadBsnsOptns()
        Try
            With TTBShrClose
                ' A combo with no selected item makes SelectedItem Nothing and throws here.
                .Currency = CBOCyID.SelectedItem.Value.ToString()
                .Operation = TXTOprID.Text.ToString()
                .GetAcctID = TXTAcctID.Text.ToString()
                .GetPrdID = HDNPrdID.Value.ToString()
                .BrID = TXTBrID.Text.ToString()
                .GetBusnsDt = Session("evBusnsDt")
                .GetOprBrID = Session("evBrID")
                .GetMnuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
                .ScreenID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                ' The properties above must be set before these two calls, which run last.
                .FnCreateCtrls()
                .FnBuildGrdProp()
            End With
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Registers client script to run FnAppropriate on TTBShrClose and, when ShowPending is "Y", a
    ''' second script to show pending details.
    ''' </summary>
    Private Function FnCallAppropriation()
        Dim strAppropFunc As String
        Dim strPendingFunc As String
        Try
            strAppropFunc = "<SCRIPT language='javascript'>function OnLoad(){FnAppropriate('','TTBShrClose');} OnLoad()</SCRIPT>"
            ' The two scripts use distinct keys, because RegisterStartupScript emits only the
            ' first script registered under a given key.
            RegisterStartupScript("Approp", strAppropFunc)
            TTBShrClose.GetAcctID = TXTAcctID.Text.ToString()

            If TTBShrClose.ShowPending = "Y" Then
                strPendingFunc = "<SCRIPT language='javascript'>function OnLoad(){FnShowPendingDet('TTBShrClose');} OnLoad()</SCRIPT>"
                RegisterStartupScript("Pending", strPendingFunc)
            End If
            ' Reassigns account, product and branch after the pending check.
            With TTBShrClose
                .GetAcctID = TXTAcctID.Text.ToString()
                .GetPrdID = HDNPrdID.Value.ToString()
                .BrID = TXTBrID.Text.ToString()
            End With
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Page Property Access from User Control"
    ''' <summary>
    ''' Saves the form to the server and returns element 0 of the reply; element 1 is the XML that
    ''' refills dsFlds and ColnEntVar.
    ''' </summary>
    Public Function FnExecuteValues()
        Dim strReturnVal() As String
        Try
            ' Runs before serialization, so the XML sent reflects the form as it stands now.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strReturnVal = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strReturnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = strReturnVal(0)


            ' Runs after the reply is parsed, so the evTaskName it reads is the server's returned
            ' value.
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Follows the same FnSetToDB round trip as FnExecuteValues.
    ''' </summary>
    Public Function FnPrintValues()
        Dim strReturnVal() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strReturnVal = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strReturnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = strReturnVal(0)


            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same round trip, but through FnCallFrmUIEvent, with the control and event names telling the
    ''' server which UI event fired.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Dim strReturnVal() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strReturnVal = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strReturnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strReturnVal(0)


            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other round trips, it does not call FnAssignToDataset and sends dsFlds as it
    ''' already is to FnInitPage.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Dim strReturnVal() As String
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strReturnVal = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strReturnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strReturnVal(0)


            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits a pipe-separated task list. With a function name it builds script, for example "A|B"
    ''' with "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty name
    ''' it dispatches each task on the server and returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Dim StrRtnVal As String
        Dim i As Integer
        Dim SplitArray() As String
        Try

            SplitArray = Split(Value, "|")


            For i = 0 To SplitArray.Length - 1
                If FnName <> "" Then
                    StrRtnVal += FnName & "('" & SplitArray(i) & "');"
                Else

                    FnExeCuteServerTasks(SplitArray(i))

                End If
            Next
            Return StrRtnVal
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Stores the returned task list in ViewState and, when it is not empty, emits it as client
    ''' script, dispatches it on the server, and then copies the column values into storage.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Dim StrScript As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' Nothing compares equal to an empty string in VB, so a missing task name also skips
            ' the block.
            If ViewState("ScrTaskName") <> "" Then
                StrScript = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' IsFromPB only chooses the script key, so the two calls can each register their
                ' own script.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", StrScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrScript)
                End If

                ' The second pass over the same list, with no function name, does the server-side
                ' dispatch.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")

                'Copy All the Column values from the Coln Dic Objects to
                'the Storage Dic Object

                AsgnEntColintoStorage()

            End If
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Returns a fixed XML map of 24 page control names to display captions, one Table element
    ''' each; PGCaption carries the page title.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            FnXMLforCaption = "<DETAIL>  " & _
            "<Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table>  <Table>" & _
            "    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>" & _
            "    <PageCtlName>BusnDt</PageCtlName>    <PageCtlCaption>Busns. Date</PageCtlCaption>  </Table>  <Table>" & _
            "    <PageCtlName>CertNo</PageCtlName>    <PageCtlCaption>Certificate No.</PageCtlCaption>  </Table>  <Table>" & _
            "    <PageCtlName>CHKForIDH</PageCtlName>    <PageCtlCaption>Fetch Transactions</PageCtlCaption>  </Table>  <Table>" & _
            "    <PageCtlName>CusID</PageCtlName>    <PageCtlCaption>CusID</PageCtlCaption>  </Table>  <Table>" & _
            "    <PageCtlName>CyID</PageCtlName>    <PageCtlCaption>Currency ID</PageCtlCaption>  </Table>  <Table>" & _
            "    <PageCtlName>DistFrom</PageCtlName>    <PageCtlCaption>Distinct From</PageCtlCaption>  </Table>  <Table>" & _
            "    <PageCtlName>DistTo</PageCtlName>    <PageCtlCaption>Distinct To</PageCtlCaption>  </Table>  <Table>" & _
            "    <PageCtlName>Image</PageCtlName>    <PageCtlCaption>Image</PageCtlCaption>  </Table>  <Table>" & _
            "    <PageCtlName>ImageHdn</PageCtlName>    <PageCtlCaption>ImageHdn</PageCtlCaption>  </Table>  <Table>" & _
            "    <PageCtlName>InsGrpID</PageCtlName>    <PageCtlCaption>Transaction ID</PageCtlCaption>  </Table>  <Table>" & _
            "    <PageCtlName>NoOfShr</PageCtlName>    <PageCtlCaption>No. Of Shares</PageCtlCaption>  </Table>  <Table>" & _
            "    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>OprBrID</PageCtlCaption>  </Table>  <Table>" & _
            "    <PageCtlName>OprID</PageCtlName>    <PageCtlCaption>Busns. Operation</PageCtlCaption>  </Table>  <Table>" & _
            "    <PageCtlName>OprtnMode</PageCtlName>    <PageCtlCaption>OprtnMode</PageCtlCaption>  </Table>  <Table>" & _
            "    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Share Closure</PageCtlCaption>  </Table>  <Table>" & _
            "    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>PrdID</PageCtlCaption>  </Table>  <Table>" & _
            "    <PageCtlName>ShareAmount</PageCtlName>    <PageCtlCaption>ShareAmount</PageCtlCaption>  </Table>  <Table>" & _
            "    <PageCtlName>ShrAmt</PageCtlName>    <PageCtlCaption>Per Share Amount</PageCtlCaption>  </Table>  <Table>" & _
            "    <PageCtlName>ShrClose</PageCtlName>    <PageCtlCaption>ShrClose</PageCtlCaption>  </Table>  <Table>" & _
            "    <PageCtlName>TxnSrc</PageCtlName>    <PageCtlCaption>TxnSrc</PageCtlCaption>  </Table><Table>" & _
            " <PageCtlName>TxnAmount</PageCtlName>    <PageCtlCaption>Transaction Amount</PageCtlCaption>  </Table><Table>" & _
            " <PageCtlName>ShareCapital</PageCtlName>    <PageCtlCaption>Share Capital</PageCtlCaption>  </Table></DETAIL>"
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Recognizes two task names whose branches run no statements, and any other name falls through
    ''' with no action.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Try
            Select Case TaskName
                Case "TskBshrCtrl"
                Case "TskEditKeyFields"


            End Select
        Catch
            Throw
        End Try
    End Function


#End Region

End Class
