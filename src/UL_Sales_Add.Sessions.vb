' Session and query-string plumbing for the UL_Sales_Add page. It rebuilds a pipe-delimited hidden
' field from the MID, SCR, MPT and ACR parameters, restores key fields and toolbar mode from a
' session key string, and copies the operation tag into session and back. It also builds the
' startup task-group script from a TBLOMTASK table, refills a drop-down from a list service, and
' totals transaction amounts per currency into denomination detail. FnSaveValues and FnRetValues
' each call FnAssignToDataset and stamp evDateTime before calling objOMan, then parse the reply
' back into dsFlds before FnExecuteTask. State is shared through HdnPageQryStrVal, ToolTxt,
' ViewState keys and session keys built from the screen id, and each catch block rethrows.
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Data
Imports TagLib
Imports TTExceptionMgmt
Imports OMDB_CUSTINFO

Partial Public Class UL_Sales_Add
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Builds HdnPageQryStrVal as "MID|SCR|MPT|ACR", taking each part from the query string when it
    ''' is non-empty and otherwise keeping the same position of the previous hidden value, so the
    ''' parameters survive postbacks that lack them. Example: old value "M1|S1|P1|A1" and a request
    ''' with only SCR=S2 gives "M1|S2|P1|A1".
    ''' </summary>
    Private Function FnInitScrSessions()

        Try
            ' The old value is captured first because the hidden field is overwritten part by part
            ' below, while every fallback must still read positions from the old value.
            Dim WQryStrVal As String = HdnPageQryStrVal.Value
            ' A missing parameter yields Nothing, which VB compares as equal to "", so it takes
            ' the fallback branch just like an empty parameter.
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(WQryStrVal, 1) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(WQryStrVal, 2) & "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(WQryStrVal, 3) & "|"
            End If
            ' The fourth part gets no trailing pipe, so the result has exactly four parts.
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(WQryStrVal, 4)
            End If
            ' HdnStrTag keeps whatever it held before when the fourth part is empty.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' Ctrl is late bound, so any object with a Checked property works; True gives "Y" and anything
    ''' else gives "N".
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Only the exact value "Y" checks the control; any other value, including an empty string,
    ''' unchecks it.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)

        Try

            If CtrlValue = "Y" Then
                Ctrl.Checked() = True
            Else
                Ctrl.Checked() = False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    'Added On 29 Sept 2014
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        ' The type name is trimmed and upper-cased, so "string" and "String" match alike. DBNull
        ' becomes "" for String and 0 for the numeric names; line breaks are then removed and the
        ' result is trimmed, so " 12" & vbCrLf gives "12" and a DBNull Int32 gives "0".
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select

            strValue = Replace(Replace(Replace(strValue, vbCrLf, ""), Chr(13), ""), Chr(10), "")

            Return Trim(strValue)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' A missing CHILD parameter or "NO" gives False and "YES" gives True; any other value leaves
    ''' IsChildPage as it was, and that value is still written to ViewState.
    ''' </summary>
    Private Function FnVerifyChildPage()

        Try
            If Request.QueryString("CHILD") Is Nothing Then
                Me.IsChildPage = False
            ElseIf Request.QueryString("CHILD") = "YES" Then
                Me.IsChildPage = True
            ElseIf Request.QueryString("CHILD") = "NO" Then
                Me.IsChildPage = False
            End If

            ViewState.Item("IsChildPage") = Me.IsChildPage

        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Both session entries keyed by the screen id (the second part of HdnPageQryStrVal) must be
    ''' present; only then is the parent toolbar action written into evOprtnTag and the key string
    ''' passed to ProcRetKeyFldValFrmSes.
    ''' </summary>
    Private Function FnGetItAction()

        Try


            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not Session(StrScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(StrScrId & "CALLED") Is Nothing Then

                    FnChangeColValues("evOprtnTag", Session(StrScrId & "PrntTlBarAXN"), False)

                    ProcRetKeyFldValFrmSes(Session(StrScrId & "CALLED"))


                End If
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Produces one FnTaskGroupsProp call per TBLOMTASK row with a non-empty CTLID, joined by line
    ''' breaks. The flag columns are lower-cased while the control id and focus target keep their
    ''' case. Example: CTLID TXTA, ENABLE "Y", VISIBLE "N" and the rest empty gives
    ''' FnTaskGroupsProp('TXTA','y','n','','','').
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Dim [Readonly], Enable, Visible, ctl, StrValue, RowHide, ClearCtl, FocusToCtrl As String

        Try
            Dim TaskGroupStart As String
            Dim Rowcnt As Integer

            For Rowcnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim datarow As DataRow = dsFlds.Tables("TBLOMTASK").Rows.Item(Rowcnt)
                StrValue = ""
                StrValue = Trim(FnChkDBNull(datarow("CTLID"), "String"))
                Enable = LCase(Trim(FnChkDBNull(datarow("ENABLE"), "String")))
                Visible = LCase(Trim(FnChkDBNull(datarow("VISIBLE"), "String")))
                [Readonly] = LCase(Trim(FnChkDBNull(datarow("READONLY"), "String")))
                RowHide = LCase(Trim(FnChkDBNull(datarow("ROWHIDE"), "String")))
                ClearCtl = LCase(Trim(FnChkDBNull(datarow("CLEARCTL"), "String")))
                FocusToCtrl = Trim(FnChkDBNull(datarow("FOCUSTOCTRL"), "String"))

                If StrValue <> "" Then
                    TaskGroupStart = TaskGroupStart & "FnTaskGroupsProp('" & StrValue & "','" & Enable & "','" & Visible & "','" & [Readonly] & "','" & RowHide & "','" & ClearCtl & "')" & vbCrLf
                    ' When several rows name a focus control, each one overwrites
                    ' ViewState("FocusToCtrl"), so the last such row wins.
                    If FocusToCtrl <> "" Then
                        ViewState("FocusToCtrl") = FocusToCtrl
                        SetFocus(FocusToCtrl)
                    End If
                End If

            Next

            ' With no qualifying rows TaskGroupStart was never assigned and Nothing is returned,
            ' which callers comparing against "" treat as empty.
            Return TaskGroupStart
        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' An empty script leaves ViewState("OMTaskGroup") untouched; otherwise it is stored and
    ''' ProcRegStartOMTask is told whether a startup script named "OMTask" is already registered.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)

        Try
            Dim OMTaskGroups As String

            OMTaskGroups = FnOMTaskGroupsProp(dsFlds)

            If OMTaskGroups <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState.Item("OMTaskGroup") = OMTaskGroups
                    ProcRegStartOMTask(OMTaskGroups, False)
                Else
                    ViewState.Item("OMTaskGroup") = OMTaskGroups
                    ProcRegStartOMTask(OMTaskGroups, True)
                End If
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Finds the DETAIL/Table element whose PageCtlName equals StrName and overwrites its first
    ''' PageCtlCaption in xmlDoc itself, returning ResValue; if ResValue is empty or no matching
    ''' node or caption exists, strCaptn comes back unchanged.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String

        Try
            Dim xmlNodeLst As XmlNodeList
            Dim xmlNode As XmlNode
            Dim xmlNodeStr As String
            Dim AsgnCaptn As Boolean = False


            If ResValue <> Nothing Then
                xmlNodeStr = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(xmlNodeStr)

                If Not IsNothing(xmlNode) Then
                    xmlNodeLst = xmlNode.ParentNode.SelectNodes("PageCtlCaption")

                    If xmlNodeLst.Count > 0 Then
                        xmlNodeLst.Item(0).InnerText = ResValue
                        AsgnCaptn = True
                    End If
                End If
            End If

            If AsgnCaptn = True Then
                Return ResValue
            Else
                Return strCaptn
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function FnAssgnSessValFrmOM()

        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then

                Dim strSessionArray() As String, strSessArrayValue() As String, i As Integer, SessLen As Integer
                ' Expected format is "key|value,key|value". Example: "A|1,B|2" sets
                ' Session("A")="1" and Session("B")="2". An entry without a "|" is skipped.
                strSessionArray = FnSplit(FnRtnColValue("evOMSessionValue"), ",")

                ' Empty entries from doubled or trailing commas are skipped by the check below.
                SessLen = strSessionArray.Length - 1

                For i = 0 To SessLen
                    If strSessionArray(i) <> "" Then
                        ReDim strSessArrayValue(2)
                        strSessArrayValue = FnSplit(strSessionArray(i), "|")
                        ' Only the first two pipe parts are used, so "A|1|x" sets Session("A")="1"
                        ' and "A|" sets Session("A") to an empty string.
                        If strSessArrayValue(0) <> "" AndAlso strSessArrayValue.Length > 1 Then
                            Session.Item(strSessArrayValue(0)) = strSessArrayValue(1)
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Uses the VB Split, so an empty Value returns a one-element array holding an empty string
    ''' rather than an empty array.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()

        Try
            Dim StrArray() As String
            StrArray = Split(Value, Splitter)
            Return StrArray

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Only CBOCyID has a control-specific task, refilling it with the "cy" list; any other id does
    ''' nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOCyID"
                    FnFillcombo(CBOCyID, "cy")
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' In normal flow, a pending toolbar change whose mode (the part before "#") differs from
    ''' ToolTxt is parked in ViewState and the hidden field is cleared. After an error message it is
    ''' moved back only once ToolTxt matches that mode again. Example: "M#..." parked while ToolTxt
    ''' is "Z" returns when ToolTxt is "M".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)


        Try
            If Not IsFrmErrMsg Then
                If HDNDynTlBrChange.Value <> "" Then
                    Dim ArrDynStatus() As String = Split(HDNDynTlBrChange.Value, "#")
                    If ArrDynStatus(0) <> ToolTxt.Value Then
                        ViewState.Item("DynTlBar") = HDNDynTlBrChange.Value
                        HDNDynTlBrChange.Value = ""
                    End If
                End If
            Else
                ' An absent ViewState entry compares equal to "", so this branch is skipped when
                ' nothing was parked.
                If ViewState.Item("DynTlBar") <> "" Then
                    Dim ArrDynStatus() As String = Split(ViewState.Item("DynTlBar"), "#")

                    If ArrDynStatus(0) = ToolTxt.Value Then
                        HDNDynTlBrChange.Value = ViewState.Item("DynTlBar")
                        ViewState.Item("DynTlBar") = ""
                    End If
                End If
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Stamps evDateTime, asks objOMan for the list named by strPurpose using the serialized
    ''' dsFlds, and rebuilds the items with "&lt;Select&gt;" first. Two or more columns give text
    ''' from column 0 and value from column 1; a single column supplies both.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim dsTemp As DataSet
            Dim StrCaption As String = "<Select>"
            Dim StrValue As String = ""
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsTemp = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            ' The current selection is read before Items.Clear so it can be restored afterwards.
            If Not IsNothing(ctrlName.SelectedItem) Then
                StrCaption = ctrlName.SelectedItem.Text
                StrValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsTemp.Tables.Count > 0 Then
                Dim i As Integer
                Dim dtTemp As DataTable = dsTemp.Tables(0)
                If dtTemp.Rows.Count > 0 Then
                    For i = 0 To dtTemp.Rows.Count - 1
                        If dtTemp.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(dtTemp.Rows(i).Item(0), dtTemp.Rows(i).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(dtTemp.Rows(i).Item(0), dtTemp.Rows(i).Item(0)))
                        End If
                    Next
                End If
                dtTemp = Nothing
            End If
            ' The previous value is selected again only when it is still in the refreshed list;
            ' FindByValue returns Nothing otherwise.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(StrValue, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(StrValue, "String")).Selected = True
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Sums TxnAmount per CyID into one ITEMDET row per currency and stores it on
    ''' objDenom.DenomDet. Nothing is built unless denominations are required, a CyDenom is passed
    ''' and GetXML is non-empty. Example: rows (USD 100), (EUR 50), (USD 25) give USD 125 and EUR
    ''' 50.
    ''' </summary>
    Private Function FnFormDenomXML(ByVal objBOCtrl As TTBusnOptions, Optional ByVal objDenom As CyDenom = Nothing)
        Try
            Dim dsxml, DsDenom As DataSet
            Dim blnAmtInDiffCy As Boolean
            Dim dblAmt As Double
            Dim i, j, intRowIdx As Integer

            dsxml = New DataSet
            DsDenom = New DataSet

            If objBOCtrl.IsDenomReq = TTBusnOptions.TTYesNo.Yes And Not IsNothing(objDenom) Then

                If Not objBOCtrl.GetXML = "" Then

                    DsDenom = New DataSet
                    DsDenom.Tables.Add("Table")
                    Dim DenomCol As DataColumnCollection = DsDenom.Tables(0).Columns

                    DsDenom.Tables(0).TableName = "ITEMDET"
                    intRowIdx = 0

                    DsDenom.DataSetName = "DenomDet"

                    With DenomCol
                        .Add("CyID", Type.GetType("System.String"))
                        .Add("Amount", Type.GetType("System.String"))
                        .Add("DenAmt", Type.GetType("System.String"))
                        .Add("TxnType", Type.GetType("System.String"))
                    End With

                    dsxml = objTdll.FnXMLToDS(objBOCtrl.GetXML, "")

                    ' Each transaction row either starts a new currency row or adds its TxnAmount
                    ' to the existing row for the same CyID.
                    For i = 0 To dsxml.Tables(0).Rows.Count - 1
                        ' The very first transaction always starts a new row, since there is
                        ' nothing yet to match against.
                        If DsDenom.Tables(0).Rows.Count > 0 Then
                            blnAmtInDiffCy = False
                            For j = 0 To DsDenom.Tables(0).Rows.Count - 1
                                If dsxml.Tables(0).Rows(i)("CyID") = DsDenom.Tables(0).Rows(j)("CyID") Then
                                    dblAmt = CDbl(dsxml.Tables(0).Rows(i)("TxnAmount")) + dblAmt
                                    blnAmtInDiffCy = True
                                    Exit For
                                Else
                                    dblAmt = dsxml.Tables(0).Rows(i)("TxnAmount")
                                End If
                            Next
                        Else
                            dblAmt = dsxml.Tables(0).Rows(i)("TxnAmount")
                        End If

                        ' intRowIdx equals the number of rows added so far, so Rows(intRowIdx) is
                        ' the row just appended; TxnType comes from the Option of the first
                        ' transaction seen for that currency.
                        If blnAmtInDiffCy = False Then
                            Dim NewItemRow As DataRow = DsDenom.Tables(0).NewRow
                            DsDenom.Tables(0).Rows.Add(NewItemRow)

                            With DsDenom.Tables(0).Rows(intRowIdx)
                                .Item("CyID") = dsxml.Tables(0).Rows(i)("CyID")
                                .Item("Amount") = dblAmt
                                .Item("DenAmt") = "0"
                                .Item("TxnType") = dsxml.Tables(0).Rows(i)("Option")
                            End With

                            intRowIdx = intRowIdx + 1

                        Else

                            For j = 0 To DsDenom.Tables(0).Rows.Count - 1
                                If dsxml.Tables(0).Rows(i)("CyID") = DsDenom.Tables(0).Rows(j)("CyID") Then
                                    ' Amount is a string column, so both sides are converted with
                                    ' CDbl before adding; DenAmt stays "0" in every row.
                                    DsDenom.Tables(0).Rows(j).Item("Amount") = CDbl(DsDenom.Tables(0).Rows(j).Item("Amount")) + CDbl(dsxml.Tables(0).Rows(i)("TxnAmount"))
                                    DsDenom.Tables(0).Rows(j).Item("DenAmt") = "0"
                                End If
                            Next
                        End If
                    Next

                    objDenom.DenomDet = objTdll.FnXMLInAttrFrmt(DsDenom)

                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Splits the session key string on StrSeperator. Parts 3 to 7 fill branch, handled-by-me,
    ''' operator, business date and insurance group fields, and part 2 sets the toolbar mode; parts
    ''' 0 and 1 are not read here and parts past 7 are ignored.
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)

        Try
            Dim Arr() As String, intUbound As Integer, CboCount As Integer
            Dim CtlID As String

            Arr = Split(KeyWords, StrSeperator)
            intUbound = Arr.Length - 1

            ' With fewer than four parts this loop does not run, leaving those fields unchanged.
            For CboCount = 3 To intUbound
                Select Case CboCount
                    Case 3 'Group/Branch ID
                        HDNOprBrID.Value = Arr(CboCount).ToString()
                    Case 4 'Handled By Me
                        FnSetBlnValue(CHKCHKForIDH, Arr(CboCount).ToString())
                    Case 5 'Operated By
                        CType(TXTOprID, TextBox).Text = Arr(CboCount).ToString()
                    Case 6 ' Business Date
                        LBLBusnDt.Text = Arr(CboCount).ToString()
                    Case 7 ' Ins Group ID
                        CType(TTNInsGrpID, TextBox).Text = Arr(CboCount).ToString()
                End Select
            Next

            ' To facilitate Multiple Modify from LV
            ' HDNQryVUAcronym()- Column to store query and Record view unique acronym
            ' While calling multiple modify session value is used to bring the Unique acronym 
            If Arr.Length > 2 Then
                CtlID = Arr(2)

                ' Mode mapping: "C" becomes "M", an empty part becomes "Z", and any other value is
                ' used as it stands.
                Select Case CtlID
                    Case "C"
                        ToolTxt.Value = "M"
                    Case ""
                        ToolTxt.Value = "Z"
                    Case Else
                        ToolTxt.Value = Arr(2)
                End Select
                ' A pending Session("PRIMARYKEY") loads that record: its key and acronym go to
                ' hidden fields, business options and denomination detail are prepared, then the
                ' toolbar action runs in the chosen mode.
                If Session("PRIMARYKEY") IsNot Nothing Then
                    HDN_HDU_PK_ID.Value = Session("PRIMARYKEY")
                    BtnParent.Visible = True

                    'Set the unique acronym value on the HDNQryVUAcronym on called from list view. Session value is taken to get the unique acron
                    HDNQryVUAcronym.Value = Session("ACRONYM")
                    FnLoadBsnsOptns()
                    FnFormDenomXML(TTBIntAcctTxn)

                    FnToolbarActions(ToolTxt.Value, True)
                    TTBIntAcctTxn.ShowPending = "Y"
                End If
                ' Cleared whenever at least three parts exist, so the key is used by a single
                ' load.
                Session("PRIMARYKEY") = Nothing
            Else
                ' A key string of fewer than three parts gives mode "Z".
                ToolTxt.Value = "Z"
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Stores the first letter of the operation tag as Session("ParentPgAction"), preferring
    ''' ViewState("OprtnTagTemp") over evOprtnTag; a tag starting with "G" maps to "N". Example:
    ''' "GEN" gives "N" and "MOD" gives "M".
    ''' </summary>
    Public Function FnAsgnSessionVar()

        Try


            ' An absent or empty OprtnTagTemp compares equal to Nothing, so the column value is
            ' used instead.
            If ViewState.Item("OprtnTagTemp") <> Nothing Then
                If Left(ViewState.Item("OprtnTagTemp"), 1) = "G" Then
                    Session.Item("ParentPgAction") = "N"
                Else
                    Session.Item("ParentPgAction") = Left(ViewState.Item("OprtnTagTemp"), 1)
                End If
            Else
                If Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then
                    Session.Item("ParentPgAction") = "N"
                Else
                    Session.Item("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)
                End If
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Counterpart of FnAsgnSessionVar: a view-type screen always uses "V", otherwise the stored
    ''' parent action is restored, and the mode is pushed into evOprtnTag and the dataset.
    ''' </summary>
    Public Function FnRetSessionVar()

        Try

            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = Session.Item("ParentPgAction")
            End If

            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' The save call must return at least two elements: element 0 is returned as the result and
    ''' element 1 is parsed back into dsFlds before FnExecuteTask runs; override is always passed as
    ''' False.
    ''' </summary>
    Public Function FnSaveValues()
        Try

            Dim StrRtnMsg() As String
            Dim StrErrMsg As String
            Dim blnAllowOverride As Boolean = False

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat))

            StrRtnMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnSaveValues = StrRtnMsg(0)

            FnExecuteTask()

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same sequence as FnSaveValues but fetches through FnFetchFrmDB, returning element 0 and
    ''' loading element 1 into dsFlds.
    ''' </summary>
    Public Function FnRetValues() As String
        Try

            Dim StrRtnMsg() As String
            Dim StrErrMsg As String
            Dim blnAllowOverride As Boolean = False
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat))
            StrRtnMsg = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = StrRtnMsg(0)


            FnExecuteTask()

        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
