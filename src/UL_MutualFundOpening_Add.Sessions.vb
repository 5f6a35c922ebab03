' Helper routines for a mutual fund opening page. They rebuild a hidden field of pipe-separated
' query-string values, convert checkboxes to and from "Y"/"N", clean database values, turn
' task-group rows into client script calls, refill dropdowns, and move the operation mode between
' session, view state and hidden fields. The shared dataset dsFlds and the collection ColnEntVar
' carry the data. Before a save, fetch or list request, callers stamp evDateTime, serialize both
' to XML for objOMan, and then read the reply XML back into the same dataset.
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports System.Web.Configuration
Imports System.Resources
Imports TTDateWeb
Imports System.Web.Script.Serialization
Imports System.Data.SqlTypes
Imports OM_CustInfo
Imports DAL_CustInfo

Partial Public Class UL_MutualFundOpening_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal as four fields, MID|SCR|MPT|ACR. Each field comes from the query
    ''' string when present; otherwise it is taken from the value the field held before, so later
    ''' postbacks without a query string keep the same screen context.
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            ' The old value must be captured first, because the hidden field is overwritten field
            ' by field below.
            Dim StrCVal As String = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrCVal, 1) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrCVal, 2) & "|"
            End If

            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrCVal, 3) & "|"
            End If

            If Request.QueryString("ACR") <> "" Then
                ' The last field gets no trailing separator, so the value has exactly four
                ' pipe-separated parts.
                HdnPageQryStrVal.Value &= Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrCVal, 4)
            End If
            ' HdnStrTag is only replaced when the fourth field is non-empty; otherwise its earlier
            ' value stays.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns "Y" when the late-bound control is checked and "N" otherwise. Any object exposing
    ''' Checked can be passed.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl) As String
        Try
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only the exact string "Y" checks the control; "y", "N", "" or anything else unchecks it.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Replaces DBNull with "" for the type name "String" and with 0 for the listed numeric names;
    ''' the name is trimmed and compared case-insensitively. The value then goes through Replace, so
    ''' the result is a string, e.g. DBNull with "Int32" returns "0".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            ' CR+LF pairs are removed first, then lone CR and LF, so "A" CR LF "B" becomes "AB"
            ' before the final trim.
            strValue = Replace(strValue, Chr(13) & Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            strValue = Trim(strValue)
            Return strValue
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets IsChildPage from the CHILD query parameter and persists it in view state. A missing
    ''' parameter means not a child page; "YES" and "NO" are matched case-sensitively, and any other
    ''' value leaves IsChildPage unchanged.
    ''' </summary>
    Private Function FnVerifyChildPage()
        Try

            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            ElseIf Request.QueryString("CHILD") = "YES" Then
                IsChildPage = True
            ElseIf Request.QueryString("CHILD") = "NO" Then
                IsChildPage = False
            End If
            ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' When both the parent toolbar action and the called-key string are in session under this
    ''' screen's ID, it applies the parent's action as evOprtnTag and then restores key fields from
    ''' the key string.
    ''' </summary>
    Private Function FnGetItAction()
        Try

            ' The second field of HdnPageQryStrVal (the SCR value) prefixes the session keys, so
            ' each screen reads only its own entries.
            Dim ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(ScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(ScrId & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(ScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(ScrId & "CALLED"))
                End If
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Turns each TBLOMTASK row with a non-empty CTLID into one line of client script calling
    ''' FnTaskGroupsProp with the control ID and five lowercased flags. For example, CTLID "TXTA"
    ''' with ENABLE "Y" and VISIBLE "N" yields FnTaskGroupsProp('TXTA','y','n',...). Rows without a
    ''' CTLID are skipped. With no qualifying rows the result is Nothing.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim StrOMT As String
            'to move the focus to required controls
            Dim RNum As Integer = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            Dim dr As DataRow
            Dim I_Cnt As Integer
            For I_Cnt = 0 To RNum
                dr = dsFlds.Tables("TBLOMTASK").Rows(I_Cnt)
                Dim StrOMName As String = ""
                StrOMName = Trim(FnChkDBNull(dr("CTLID"), "String"))
                Dim STRomtsknbl As String = LCase(Trim(FnChkDBNull(dr("ENABLE"), "String")))
                Dim STRomtskvis As String = LCase(Trim(FnChkDBNull(dr("VISIBLE"), "String")))
                Dim STRomtskread As String = LCase(Trim(FnChkDBNull(dr("READONLY"), "String")))
                Dim STRhiderow As String = LCase(Trim(FnChkDBNull(dr("ROWHIDE"), "String")))
                Dim STRomtskclrctrl As String = LCase(Trim(FnChkDBNull(dr("CLEARCTL"), "String")))
                Dim StrFocCtrl As String = Trim(FnChkDBNull(dr("FOCUSTOCTRL"), "String"))
                If StrOMName <> "" Then
                    StrOMT = StrOMT & "FnTaskGroupsProp('" & StrOMName & "','" & STRomtsknbl & "','" & STRomtskvis & "','" & STRomtskread & "','" & STRhiderow & "','" & STRomtskclrctrl & "')" & vbCrLf
                    ' Each row naming a focus control overwrites the stored value and calls
                    ' SetFocus again, so the last such row in the table decides the focus.
                    If StrFocCtrl <> "" Then
                        ViewState("FocusToCtrl") = StrFocCtrl
                        SetFocus(StrFocCtrl)
                    End If
                End If
                dr = Nothing
            Next
            Return StrOMT
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds the task-group script, keeps it in view state for later postbacks and registers it.
    ''' The flag tells ProcRegStartOMTask whether a startup script under the key "OMTask" is already
    ''' registered.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrOMT As String
            StrOMT = FnOMTaskGroupsProp(dsFlds)

            ' A Nothing result compares equal to "" here, so an empty table registers nothing and
            ' leaves the stored script untouched.
            If StrOMT <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = StrOMT
                    ProcRegStartOMTask(StrOMT, False)
                Else
                    ViewState("OMTaskGroup") = StrOMT
                    ProcRegStartOMTask(StrOMT, True)
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Looks up the Table element whose PageCtlName equals StrName and writes ResValue into its
    ''' first PageCtlCaption, changing xmlDoc in place. It returns ResValue only when that write
    ''' happened; otherwise it returns the default strCaptn.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim blnMatchFound As Boolean = False
            ' Nothing and "" compare equal for strings, so an empty resource value also falls back
            ' to strCaptn.
            If ResValue <> Nothing Then
                Dim STRXMLPath As String = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                Dim nodeRes As XmlNode = xmlDoc.SelectSingleNode(STRXMLPath)
                If Not IsNothing(nodeRes) Then
                    Dim nodeResCapts As XmlNodeList = nodeRes.ParentNode.SelectNodes("PageCtlCaption")
                    If nodeResCapts.Count > 0 Then
                        nodeResCapts.Item(0).InnerText = ResValue
                        blnMatchFound = True
                    End If

                End If
            End If
            'assign default value
            If blnMatchFound = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies values from evOMSessionValue into session, where the value has the form
    ''' key|value,key|value. For example, "BR|01,USR|A" sets Session("BR") to "01" and
    ''' Session("USR") to "A".
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim chrSessFld() As String = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                Dim intCnt As Integer

                For intCnt = 0 To chrSessFld.Length - 1
                    If chrSessFld(intCnt) <> "" Then
                        Dim chrSessFldwisevalue(2) As String
                        chrSessFldwisevalue = FnSplit(chrSessFld(intCnt), "|")

                        ' Entries with an empty key or no "|" are skipped; parts after the second
                        ' "|" are ignored.
                        If chrSessFldwisevalue(0) <> "" AndAlso chrSessFldwisevalue.Length > 1 Then
                            Session(chrSessFldwisevalue(0)) = chrSessFldwisevalue(1)
                        End If
                    End If
                Next

            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs extra work for a control by ID. Only "CBOCyID" has a task, refilling it with the "cy"
    ''' list; other IDs do nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOCyID"
                    FnFillcombo(CBOCyID, "cy")
            End Select

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Moves a pending toolbar change between HDNDynTlBrChange and view state. The value's first
    ''' "#" field is a toolbar mode compared with ToolTxt.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim StrSpt() As String
            ' Normal call: a pending change whose mode differs from the current one (e.g. "E#..."
            ' while ToolTxt is "M") is parked in view state and the hidden field is cleared.
            If Not IsFrmErrMsg Then
                If HDNDynTlBrChange.Value <> "" Then
                    Const Splitter As String = "#"
                    StrSpt = Split(HDNDynTlBrChange.Value, Splitter)
                    If StrSpt(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HDNDynTlBrChange.Value
                        HDNDynTlBrChange.Value = ""
                    End If
                End If
            Else
                ' Error path: the parked value is restored into the hidden field only if its mode
                ' equals the current ToolTxt, and is then cleared.
                If ViewState("DynTlBar") <> "" Then
                    StrSpt = Split(ViewState("DynTlBar"), "#")
                    If StrSpt(0) = ToolTxt.Value Then
                        HDNDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Refills a dropdown from the list objOMan returns for strPurpose, built from the current
    ''' dsFlds, while keeping the user's selection. evDateTime is stamped first, so the request
    ''' carries the current time.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As System.Web.UI.WebControls.DropDownList, ByVal strPurpose As String)
        Try
            Dim ITEM As String = "<Select>"
            Dim SelectedValue As String = ""
            Dim SubList As DataSet
            Dim I_Count As Integer
            Dim RNum As Integer
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            SubList = objTdll.FnXMLToDS((objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg))), "")
            ' The selection is read before Items.Clear, which would otherwise lose it.
            If Not IsNothing(ctrlName.SelectedItem) Then
                ITEM = ctrlName.SelectedItem.Text
                SelectedValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If SubList.Tables.Count > 0 Then
                Dim DT As DataTable
                DT = SubList.Tables(0)
                If DT.Rows.Count > 0 Then
                    RNum = DT.Rows.Count - 1
                    For I_Count = 0 To RNum
                        ' With two or more columns, column 0 is the text and column 1 the value; a
                        ' single column serves as both.
                        If DT.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(DT.Rows(I_Count)(0), DT.Rows(I_Count)(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(DT.Rows(I_Count)(0), DT.Rows(I_Count)(0)))
                        End If
                    Next
                End If
                DT = Nothing
            End If
            ' The earlier value is reselected only if the new list still contains it. When nothing
            ' was selected, the value "" matches the "<Select>" placeholder.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(SelectedValue, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(SelectedValue, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds the per-currency ITEMDET table only when denominations are required, a CyDenom is
    ''' passed and the options XML is not empty; otherwise objDenom is left as it was. Grid rows
    ''' with the same CyID merge into one row whose Amount is their sum. For example, USD 100, EUR
    ''' 50, USD 30 give USD 130 and EUR 50. DenAmt is always "0".
    ''' </summary>
    Private Function FnFormDenomXML(ByVal objBOCtrl As TTBusnOptions, Optional ByVal objDenom As CyDenom = Nothing)
        Try
            Dim DtstDNGrid As DataSet
            Dim DtstDenom As DataSet
            DtstDNGrid = New DataSet
            DtstDenom = New DataSet
            Dim BlnMatchFound As Boolean
            Dim MDelmtr_Amt As Double

            If objBOCtrl.IsDenomReq = TTBusnOptions.TTYesNo.Yes And Not IsNothing(objDenom) Then
                If objBOCtrl.GetXML <> "" Then
                    Dim ItemDr As DataRow
                    Dim ItemDt As DataTable
                    Dim ItemDc As DataColumnCollection
                    Dim Dn_RNum As Integer
                    Dim Cnt As Integer
                    Dim BODn_RNum As Integer
                    Dim BOCnt As Integer
                    Dim Idx As Integer = 0
                    DtstDenom = New DataSet
                    DtstDenom.Tables.Add("Table")
                    ItemDt = DtstDenom.Tables(0)
                    ItemDc = ItemDt.Columns
                    DtstDenom.Tables(0).TableName = "ITEMDET"
                    DtstDenom.DataSetName = "DenomDet"
                    With ItemDc
                        .Add("CyID", System.Type.GetType("System.String"))
                        .Add("Amount", System.Type.GetType("System.String"))
                        .Add("DenAmt", System.Type.GetType("System.String"))
                        .Add("TxnType", System.Type.GetType("System.String"))
                    End With
                    DtstDNGrid = objTdll.FnXMLToDS(objBOCtrl.GetXML, "")

                    ' The grid XML's first table must supply CyID, TxnAmount and Option columns.
                    Dn_RNum = DtstDNGrid.Tables(0).Rows.Count - 1
                    For Cnt = 0 To Dn_RNum
                        If DtstDenom.Tables(0).Rows.Count > 0 Then
                            BlnMatchFound = False
                            BODn_RNum = DtstDenom.Tables(0).Rows.Count - 1
                            For BOCnt = 0 To BODn_RNum
                                ' A matching currency adds this row's amount and stops the search.
                                ' A non-matching row resets MDelmtr_Amt to this row's amount, so a
                                ' new currency starts from its own amount.
                                If DtstDNGrid.Tables(0).Rows(Cnt)("CyID") = DtstDenom.Tables(0).Rows(BOCnt)("CyID") Then
                                    MDelmtr_Amt = CDbl(DtstDNGrid.Tables(0).Rows(Cnt)("TxnAmount")) + MDelmtr_Amt
                                    BlnMatchFound = True
                                    Exit For
                                Else
                                    MDelmtr_Amt = CDbl(DtstDNGrid.Tables(0).Rows(Cnt)("TxnAmount"))
                                End If
                            Next
                        Else
                            MDelmtr_Amt = CDbl(DtstDNGrid.Tables(0).Rows(Cnt)("TxnAmount"))
                        End If
                        ' Rows are only appended here, so Idx always equals the index of the row
                        ' just added.
                        If BlnMatchFound = False Then
                            ItemDr = DtstDenom.Tables(0).NewRow()
                            DtstDenom.Tables(0).Rows.Add(ItemDr)
                            With DtstDenom.Tables(0).Rows(Idx)
                                .Item("CyID") = DtstDNGrid.Tables(0).Rows(Cnt)("CyID")
                                .Item("Amount") = MDelmtr_Amt
                                .Item("DenAmt") = "0"
                                ' TxnType comes from the first grid row of each currency; later
                                ' rows of that currency only add to Amount.
                                .Item("TxnType") = DtstDNGrid.Tables(0).Rows(Cnt)("Option")
                            End With
                            Idx = Idx + 1
                        Else
                            ' Merged rows update the stored Amount directly from the table value,
                            ' not from MDelmtr_Amt.
                            For BOCnt = 0 To DtstDenom.Tables(0).Rows.Count - 1
                                If DtstDNGrid.Tables(0).Rows(Cnt)("CyID") = DtstDenom.Tables(0).Rows(BOCnt)("CyID") Then
                                    DtstDenom.Tables(0).Rows(BOCnt)("Amount") = CDbl(DtstDenom.Tables(0).Rows(BOCnt)("Amount")) + CDbl(DtstDNGrid.Tables(0).Rows(Cnt)("TxnAmount"))
                                    DtstDenom.Tables(0).Rows(BOCnt)("DenAmt") = "0"
                                End If
                            Next
                        End If
                    Next
                    ' objDenom is a reference, so the caller's object receives the serialized
                    ' attribute-format XML.
                    objDenom.DenomDet = objTdll.FnXMLInAttrFrmt(DtstDenom)
                End If
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unpacks a key string split on StrSeperator. Fields 3 to 7 fill the branch hidden field,
    ''' checkbox, operator ID, business date label and group ID; missing fields are skipped and
    ''' fields past 7 are ignored. Field 2 selects the toolbar mode.
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim StrKeyVals() As String = Split(KeyWords, StrSeperator)
            For I_Count As Integer = 3 To StrKeyVals.Length - 1
                Select Case I_Count
                    Case 3 : HDNOprBrID.Value = StrKeyVals(3).ToString()
                    Case 4 : FnSetBlnValue(CHKCHKForIDH, StrKeyVals(4).ToString())
                    Case 5 : TXTOprID.Text = StrKeyVals(5).ToString()
                    Case 6 : LBLBusnDt.Text = StrKeyVals(6).ToString
                    Case 7 : TTNInsGrpID.Text = StrKeyVals(7).ToString()
                End Select
            Next
            ' With fewer than three fields there is no mode field, so the page falls back to "Z".
            If StrKeyVals.Length > 2 Then
                Select Case StrKeyVals(2)
                    Case "C"
                        ToolTxt.Value = "M"
                    Case "" : ToolTxt.Value = "Z"
                    Case Else
                        ToolTxt.Value = StrKeyVals(2)
                End Select
                ' A primary key in session triggers loading the parent record and running the
                ' toolbar action for the chosen mode.
                If Not Session("PRIMARYKEY") Is Nothing Then
                    HDN_HDU_PK_ID.Value = Session("PRIMARYKEY")
                    BtnParent.Visible = True
                    HDNQryVUAcronym.Value = Session("ACRONYM")
                    FnLoadBsnsOptns()
                    FnFormDenomXML(TTBIntAcctTxn)

                    FnToolbarActions(ToolTxt.Value, True)
                    TTBIntAcctTxn.ShowPending = "Y"
                End If
                ' The key is cleared whether or not it was used, so only the first call after it
                ' is set acts on it.
                Session("PRIMARYKEY") = Nothing
            Else
                ToolTxt.Value = "Z"
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Saves the first letter of the operation tag as the parent page action, preferring the view
    ''' state copy over evOprtnTag. "G" is stored as "N", so "GX" gives "N" and "M1" gives "M".
    ''' </summary>
    Public Function FnAsgnSessionVar()
        Try
            If ViewState("OprtnTagTemp") <> Nothing Then
                If Left(ViewState("OprtnTagTemp"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(ViewState("OprtnTagTemp"), 1)
                End If
            Else
                If Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reverses FnAsgnSessionVar. View screens are forced to "V"; other screens take the saved
    ''' parent action. Both are pushed into evOprtnTag and the dataset.
    ''' </summary>
    Public Function FnRetSessionVar()
        Try
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = Session("ParentPgAction")
            End If
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Saves the page: control values go into dsFlds first, so the serialized XML is current. It
    ''' returns element 0 of the reply and reloads element 1 into dsFlds and ColnEntVar before
    ''' running tasks.
    ''' </summary>
    Public Function FnSaveValues()
        Try
            FnAssignToDataset()
            Dim RSSet() As String = {}
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            RSSet = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The reply XML overwrites dsFlds, so FnExecuteTask sees the saved state rather than
            ' the posted one.
            objXmlMsg.FuncGetXMLString(RSSet(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = RSSet(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same flow as FnSaveValues, but it fetches through FnFetchFrmDB and returns the fetch status.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            Dim RSFetch() As String = {}
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            RSFetch = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RSFetch(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = RSFetch(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

End Class
