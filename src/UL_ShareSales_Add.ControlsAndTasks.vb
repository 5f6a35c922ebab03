' Runs the share-sales entry page's control states and its data exchange with the server-side
' object. Enable functions switch key, sub-key and non-key controls as a group, and
' FnShowNonKeyFlds sets key and non-key controls to opposite states. FnClearDataset gives each
' working table one row of blank defaults. The execute, print, UI-event and page-init functions
' each send dsFlds as XML to objOMan and read the reply back into dsFlds and ColnEntVar. They then
' pass the task names in column "evTaskName" to FnExecuteTask, which emits browser script and also
' runs each task through the server-side task switch.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web
Imports WELNONOFRW
Imports System.Data
Imports WELNONO.OM_CustInfo
Imports TTtext
Partial Public Class UL_ShareSales_Add
    Inherits System.Web.UI.Page

#Region "Class Level Declarations"
    ''' <summary>
    ''' Receives the error text written by FuncGetXMLString when a reply from objOMan is read back
    ''' in.
    ''' </summary>
    Dim StrRtnErrMsg As String
    ''' <summary>
    ''' Receives the detail schema from the same FuncGetXMLString calls; it is only passed along,
    ''' never read here.
    ''' </summary>
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Working dataset behind the form: TBLCONTROL, CUS_tShrInstLdgrHdr, TBLCONTROLDEF and
    ''' TBLOMTASK, each used through row 0. It is both sent to and filled by the objOMan round
    ''' trips.
    ''' </summary>
    Dim dsFlds As DataSet
    ''' <summary>
    ''' Passed with dsFlds to both the XML writer and reader, so it is filled from each reply as
    ''' well as sent.
    ''' </summary>
    Dim ColnEntVar() As Collection
    ''' <summary>
    ''' When True, FnShowNonKeyFlds disables every parent-frame control group, whichever mode it is
    ''' asked for.
    ''' </summary>
    Dim IsChildPage As Boolean
#End Region

#Region "Page UI controls enable/disable functions - used by Page themes."

    Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
            Me.IMGImage.Disabled = Not Enabled
        Catch ex As Exception
            Throw
        End Try
    End Function
    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try


        Catch
            Throw
        End Try

    End Function
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try

            Me.CHKCHKForIDH.Enabled = Enabled
            Me.TXTOprID.Enabled = Enabled
            Me.LBLBusnDt.Enabled = Enabled
            Me.TTNInsGrpID.Enabled = Enabled
        Catch
            Throw
        End Try

    End Function
    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The Class attribute is removed before it is added again, so each finder ends with exactly
    ''' one of "find" or "finddisabled".
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            Me.TTFTTNInsGrpID.Disabled = Not Enabled
            Me.TTFTXTOprID.Disabled = Not Enabled

            Me.TTFTTNInsGrpID.Attributes.Remove("Class")
            Me.TTFTXTOprID.Attributes.Remove("Class")

            If Enabled Then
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
    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Works like FnEnableSubKeyCtls for the branch and account finders. FnShowNonKeyFlds calls it
    ''' with the opposite flag, so these finders are usable only while the key finders are not.
    ''' </summary>
    Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
            Me.TTFTXTBrID.Disabled = Not Enabled
            Me.TTFTXTAcctID.Disabled = Not Enabled

            Me.TTFTXTBrID.Attributes.Remove("Class")
            Me.TTFTXTAcctID.Attributes.Remove("Class")

            If Enabled Then
                Me.TTFTXTBrID.Attributes.Add("Class", "find")
                Me.TTFTXTAcctID.Attributes.Add("Class", "find")
            Else
                Me.TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                Me.TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Functions generated for Misc. Purposes by AutoCode "
    ''' <summary>
    ''' Does nothing unless SetXml is True. It then copies column CtlName of row 0 in TableName into
    ''' Hdnxml, and throws if that table has no rows.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                Me.Hdnxml.Value = dsFlds.Tables(TableName).Rows(0)(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Makes sure each of the four tables has a row 0, adding an empty row if needed, then resets
    ''' that row. A table name missing from dsFlds makes Tables(name) return Nothing and the call
    ''' throws.
    ''' </summary>
    Function FnClearDataset()
        Try

            If Me.dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drControl As DataRow = Me.dsFlds.Tables("TBLCONTROL").NewRow()

                Me.dsFlds.Tables("TBLCONTROL").Rows.Add(drControl)
            End If

            With Me.dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("CHKForIDH") = ""
                .Item("Image") = ""
                .Item("ShareAmount") = ""
                .Item("BOXML") = ""
                ' HdrCnt and GetGridRowsCnt are reset to 0, not to an empty string like the other
                ' TBLCONTROL columns.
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
                .Item("CusID") = ""
                .Item("ImageHdn") = ""

            End With


            If Me.dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows.Count <= 0 Then
                Dim drHead As DataRow = Me.dsFlds.Tables("CUS_tShrInstLdgrHdr").NewRow()

                Me.dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows.Add(drHead)
            End If

            With Me.dsFlds.Tables("CUS_tShrInstLdgrHdr").Rows(0)
                .Item("DOprID") = ""
                .Item("OprID") = ""
                .Item("BusnDt") = ""
                .Item("CyID") = ""
                ' InsGrpID and NoOfShr are reset to 0, not to an empty string like the other
                ' header columns.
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



            If Me.dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drp As DataRow = Me.dsFlds.Tables("TBLCONTROLDEF").NewRow()

                Me.dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drp)
            End If
            With Me.dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""

            End With


            ' Only the row is created here; ProcClearOMTaskDS then clears the TBLOMTASK values.
            If Me.dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drOM As DataRow = Me.dsFlds.Tables("TBLOMTASK").NewRow

                Me.dsFlds.Tables("TBLOMTASK").Rows.Add(drOM)
            End If

            Call Me.ProcClearOMTaskDS(Me.dsFlds)

        Catch
            Throw
        End Try
    End Function
#End Region


    ''' <summary>
    ''' With ShwNonKeyflds True, non-key and sub controls are enabled and key and sub-key controls
    ''' are disabled; False reverses this. Focus goes to the first control of whichever group was
    ''' enabled, unless IsSetFocus is False.
    ''' </summary>
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' On a child page every parent-frame group is switched off, so only this page's own
            ' controls follow the mode.
            If IsChildPage Then
                Me.FnEnableParentFrmCtls(False)
                Me.FnEnableParentFrmSubCtls(False)
                Me.FnEnableParentFrmKeyCtls(False)
                Me.FnEnableParentFrmSubKeyCtls(False)
            Else
                Me.FnEnableParentFrmCtls(ShwNonKeyflds)
                Me.FnEnableParentFrmSubCtls(ShwNonKeyflds)
                Me.FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
                Me.FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)
            End If

            Me.FnEnableCtls(ShwNonKeyflds)
            Me.FnEnableSubCtls(ShwNonKeyflds)
            Me.FnEnableKeyCtls(Not ShwNonKeyflds)
            Me.FnEnableSubKeyCtls(Not ShwNonKeyflds)

            If IsSetFocus Then
                If ShwNonKeyflds Then
                    Call Me.FnFocusToFirstCtl()
                Else
                    Call Me.FnFocusToFirstKCtl()
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Focus is set only when TXTOprID is enabled, so calling this while key controls are disabled
    ''' does nothing.
    ''' </summary>
    Function FnFocusToFirstKCtl()
        Try
            If IsChildPage Then
                If Me.TXTOprID.Enabled = True Then
                    Call Me.SetFocus("TXTOprID")
                End If
            Else
                If Me.TXTOprID.Enabled = True Then
                    Call Me.SetFocus("TXTOprID")
                End If

            End If
        Catch
            Throw
        End Try
    End Function

#Region "Load Bsns Options & Customer Values"

    ''' <summary>
    ''' Copies the current page values and the session's evBusnsDt and evBrID into TTBShrSales
    ''' before calling FnCreateCtrls and FnBuildGrdProp. The properties must be set first, because
    ''' those two calls run on the grid control after them.
    ''' </summary>
    Public Function FnLoadBsnsOptns()
        Try
            With Me.TTBShrSales
                .Currency = Me.CBOCyID.SelectedItem.Value.ToString
                .Operation = Me.TXTOprID.Text.ToString
                .GetAcctID = Me.TXTAcctID.Text.ToString
                .GetPrdID = HDNPrdID.Value.ToString
                .BrID = Me.TXTBrID.Text.ToString
                .GetBusnsDt = Session("evBusnsDt")
                .GetOprBrID = Session("evBrID")
                ' Menu ID and screen ID are taken from positions 1 and 2 of the packed value in
                ' HdnPageQryStrVal.
                .GetMnuID = Me.FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)
                .ScreenID = Me.FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2)
                .FnCreateCtrls()
                .FnBuildGrdProp()

            End With
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Queues a browser call to FnAppropriate on the share grid. When the grid's ShowPending is "Y"
    ''' it also queues FnShowPendingDet, then sends the account, product and branch back to the
    ''' grid.
    ''' </summary>
    Private Function FnCallAppropriation()
        Try

            Dim Script As String
            Script = "<SCRIPT language='javascript'>function OnLoad(){FnAppropriate('','TTBShrSales');} OnLoad()</SCRIPT>"
            ' The scripts use different keys ("Approp", "Pending") so both can be emitted in the
            ' same response.
            Me.RegisterStartupScript("Approp", Script)
            Me.TTBShrSales.GetAcctID = Me.TXTAcctID.Text.ToString

            Dim ScriptPen As String
            If Me.TTBShrSales.ShowPending = "Y" Then
                ScriptPen = "<SCRIPT language='javascript'>function OnLoad(){FnShowPendingDet('TTBShrSales');} OnLoad()</SCRIPT>"
                Me.RegisterStartupScript("Pending", ScriptPen)
            End If
            With Me.TTBShrSales
                .GetAcctID = Me.TXTAcctID.Text.ToString
                .GetPrdID = HDNPrdID.Value.ToString
                .BrID = Me.TXTBrID.Text.ToString
            End With
        Catch
            Throw
        End Try
    End Function

#End Region

    ''' <summary>
    ''' The sequence is: copy the form into dsFlds, stamp evDateTime, send the serialized dataset to
    ''' FnSetToDB, and read reply element 1 back into ColnEntVar and dsFlds. Reply element 0 is
    ''' returned. Any tasks named in the refreshed evTaskName are then run.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            Call Me.FnAssignToDataset()
            Dim RtnVal() As String
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Reply element 1 must hold XML in the format FuncGetXMLString reads, or the refresh
            ' in the next line fails.
            RtnVal = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = RtnVal(0)
            Call Me.FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Follows the same sequence as FnExecuteValues, including the FnSetToDB call, and returns
    ''' reply element 0.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            Call Me.FnAssignToDataset()
            Dim RtnVal() As String
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            RtnVal = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = RtnVal(0)
            Call Me.FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same round trip, but through FnCallFrmUIEvent, with the name of the control and event that
    ''' fired, so the server side can react to that event.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            Call Me.FnAssignToDataset()
            Dim RtnVal() As String
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            RtnVal = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = RtnVal(0)
            Call Me.FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other round trips it does not call FnAssignToDataset first. The dataset is sent
    ''' as it stands, with only evDateTime stamped.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            Dim RtnVal() As String
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            RtnVal = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = RtnVal(0)
            Call Me.FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits a "|"-separated task list. With a function name it builds a script string. For
    ''' example, "A|B" with "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');". With
    ''' an empty name it passes each task to FnExeCuteServerTasks and returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim i As Integer
            ' Splitting an empty Value still gives one empty element. FnExecuteTask checks for an
            ' empty list before calling this.
            Dim ArrTask() As String = Split(Value, "|")
            For i = 0 To ArrTask.Length - 1
                If FnName <> "" Then
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & ArrTask(i) & "');"
                Else
                    Call Me.FnExeCuteServerTasks(ArrTask(i))
                End If
            Next
            Return FnSplitTaskGrp
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads evTaskName after a round trip and keeps it in ViewState. If it is not empty, the same
    ''' list is used twice: once as browser script and once through the server-side task switch, and
    ''' then AsgnEntColintoStorage is called.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Me.ViewState("ScrTaskName") = Me.FnRtnColValue("evTaskName")
            Dim Script As String
            If Me.ViewState("ScrTaskName") <> "" Then
                Script = "<SCRIPT language='javascript'>" & Me.FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' IsFromPB only picks the script key. With separate keys both scripts can be
                ' registered in one request, since a second registration under the same key is
                ' ignored.
                If Not IsFromPB Then
                    Me.RegisterStartupScript("ExecuteTask", Script)
                Else
                    Me.RegisterStartupScript("DefaultExecuteTask", Script)
                End If
                Me.FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "")
                Call Me.AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns a fixed XML list that maps page control names to the captions shown for them. It
    ''' contains one Table element per control, inside a DETAIL root.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>  <Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BusnDt</PageCtlName>    <PageCtlCaption>Business Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CertNo</PageCtlName>    <PageCtlCaption>Certificate No.</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CHKForIDH</PageCtlName>    <PageCtlCaption>Fetch Transactions</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusID</PageCtlName>    <PageCtlCaption>CusID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CyID</PageCtlName>    <PageCtlCaption>Currency ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DistFrom</PageCtlName>    <PageCtlCaption>DistFrom</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DistTo</PageCtlName>    <PageCtlCaption>DistTo</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Image</PageCtlName>    <PageCtlCaption>Image</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ImageHdn</PageCtlName>    <PageCtlCaption>ImageHdn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InsGrpID</PageCtlName>    <PageCtlCaption>Transaction ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>NoOfShr</PageCtlName>    <PageCtlCaption>No. Of Shares</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>OprBrID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprID</PageCtlName>    <PageCtlCaption>Busns. Operation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprtnMode</PageCtlName>    <PageCtlCaption>OprtnMode</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Share Sales</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>PrdID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ShareAmount</PageCtlName>    <PageCtlCaption>ShareAmount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ShrAmt</PageCtlName>    <PageCtlCaption>Per Share Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ShrSales</PageCtlName>    <PageCtlCaption>ShrSales</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TxnSrc</PageCtlName>    <PageCtlCaption>TxnSrc</PageCtlCaption>  </Table><Table> <PageCtlName>TxnAmount</PageCtlName>    <PageCtlCaption>Transaction Amount</PageCtlCaption>  </Table><Table> <PageCtlName>ShareCapital</PageCtlName>    <PageCtlCaption>Share Capital</PageCtlCaption>  </Table></DETAIL>"
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Server-side task switch used by FnSplitTaskGrp when no script function name is given. Its
    ''' only case is "TskEditKeyFields", and any other name falls through.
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
