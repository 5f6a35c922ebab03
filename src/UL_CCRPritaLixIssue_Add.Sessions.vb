' Keeps a web form's screen state across requests by moving values between the query string,
' session, view state, hidden fields and a field dataset. FnInitScrSessions packs the screen
' parameters into HdnPageQryStrVal, and FnGetItAction reads the screen id back from it to find
' session keys whose stored string ProcRetKeyFldValFrmSes spreads over the controls and the
' toolbar mode in ToolTxt. Rows of the TBLOMTASK table become client-side FnTaskGroupsProp calls
' registered as a startup script. FnFillcombo and FnSaveValues both serialize ColnEntVar and
' dsFlds through objXmlMsg before calling objOMan. FnAsgnSessionVar and FnRetSessionVar hand the
' toolbar action between requests through Session("ParentPgAction").
Partial Public Class UL_CCRPritaLixIssue_Add : Inherits System.Web.UI.Page

#Region "TOOLBAR FUNCTIONS"

    Private Function FnInitScrSessions() As Object
        Try
            ' The old hidden value is kept here because the lines below overwrite
            ' HdnPageQryStrVal, yet each fallback must still read the value from before this call.
            Dim StrHdnPageQryStrVal As String = HdnPageQryStrVal.Value
            ' The result is always four pipe-separated parts in the order MID, SCR, MPT, ACR. For
            ' each part a non-empty query string value wins; otherwise the part at the same
            ' position of the earlier hidden value is reused. On the first request both are empty,
            ' so the value is "|||".
            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrHdnPageQryStrVal, 1) & "|"
            End If
            If Not Request.QueryString("SCR") = "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrHdnPageQryStrVal, 2) & "|"
            End If
            If Not Request.QueryString("MPT") = "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrHdnPageQryStrVal, 3) & "|"
            End If
            If Not Request.QueryString("ACR") = "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrHdnPageQryStrVal, 4)
            End If
            ' HdnStrTag only changes when the fourth part is non-empty, so an empty ACR keeps the
            ' tag from an earlier request.
            If Not FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) = "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Ctrl is late-bound, so any object with a Checked property works. An object without one fails
    ''' at run time, and that error is rethrown.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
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
    ''' Only the exact text "Y" checks the control; "y", "N", an empty string and any other value
    ''' uncheck it.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String) As Object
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
    ''' The type name is matched without regard to case or surrounding spaces. DBNull becomes "" for
    ''' String and 0 for the four numeric names. Line breaks are then removed and the result
    ''' trimmed, so DBNull with "Int32" returns "0", and " 12" followed by CR LF returns "12".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object) As Object
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' A CHILD parameter missing from the query string gives False, "YES" gives True and "NO" gives
    ''' False. Any other value leaves IsChildPage as it already was. The result is kept in view
    ''' state and in the hidden field as "True" or "False".
    ''' </summary>
    Private Function FnVerifyChildPage() As Object
        Try
            If (Request.QueryString("CHILD") Is Nothing) Then
                IsChildPage = False                             'continue
            Else
                If Request.QueryString("CHILD") = "YES" Then    'continue
                    IsChildPage = True
                ElseIf Request.QueryString("CHILD") = "NO" Then  'if child is no then it's a normal insert page
                    IsChildPage = False
                End If
            End If
            ViewState("IsChildPage") = IsChildPage
            HDNVUIsChildPage.Value = CStr(IsChildPage)
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetItAction() As Object
        Try
            ' The screen id is the second part of the value built by FnInitScrSessions, so that
            ' method must run first.
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' Both session entries must exist. The parent toolbar action is written to evOprtnTag
            ' before the CALLED key string is applied to the controls.
            If Not Session(StrScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(StrScrId & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(StrScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrScrId & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Each TBLOMTASK row with a non-empty CTLID adds one line of script. A row with CTLID "TXTA",
    ''' ENABLE "TRUE", VISIBLE "False" and the rest empty gives
    ''' FnTaskGroupsProp('TXTA','true','false','','',''). The flags are lowercased, but the control
    ''' id is not.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim i As Integer
            Dim strFunCalls As String
            Dim StrTaskGroupVal, StrFocusToCtrl, strClearCtrl, strTaskCtrlEnable, strTaskCtrlVisible, strTaskCtrlRdOnly, strTaskCtrlRwHid As String
            ' strFunCalls starts as Nothing, so with no qualifying rows the method returns
            ' Nothing, and the caller's comparison with "" treats that as empty.
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(i)
                    StrTaskGroupVal = ""
                    StrTaskGroupVal = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    strTaskCtrlEnable = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    strTaskCtrlVisible = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    strTaskCtrlRdOnly = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    strTaskCtrlRwHid = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    strClearCtrl = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    StrFocusToCtrl = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))
                    If Not StrTaskGroupVal = "" Then
                        strFunCalls &= "FnTaskGroupsProp('" & StrTaskGroupVal & "','" & strTaskCtrlEnable & "','" & strTaskCtrlVisible & "','" & strTaskCtrlRdOnly & "','" & strTaskCtrlRwHid & "','" & strClearCtrl & "')" & vbCrLf
                        ' Every row with a FOCUSTOCTRL overwrites the stored target, so the last
                        ' such row decides where focus goes.
                        If Not StrFocusToCtrl = "" Then
                            ViewState("FocusToCtrl") = StrFocusToCtrl
                            SetFocus(StrFocusToCtrl)
                        End If
                    End If
                End With
            Next
            Return strFunCalls
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet) As Object
        Try
            Dim strOMTaskGroup As String = FnOMTaskGroupsProp(dsFlds)
            ' Both branches keep the script in view state. They differ only in the flag passed to
            ' ProcRegStartOMTask, which is True once a startup script with key "OMTask" is already
            ' registered.
            If Not strOMTaskGroup = "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = strOMTaskGroup
                    Call ProcRegStartOMTask(strOMTaskGroup, False)
                Else
                    ViewState("OMTaskGroup") = strOMTaskGroup
                    Call ProcRegStartOMTask(strOMTaskGroup, True)
                End If
                ' View state survives postbacks, so a focus target stored on an earlier request is
                ' also applied here.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' xmlDoc is changed in place. Under the root element DETAIL, the first Table whose PageCtlName
    ''' equals StrName has its first PageCtlCaption text replaced with ResValue. The return value is
    ''' ResValue when that replacement happened and strCaptn otherwise.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim flgCaptnAsgn As Boolean = False
        Try
            ' In Visual Basic a string equals Nothing when it is empty, so an empty ResValue also
            ' leaves the document untouched and returns strCaptn.
            If Not ResValue = Nothing Then
                Dim CtlNmNode As System.Xml.XmlNode
                Dim xpath As String = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                CtlNmNode = xmlDoc.SelectSingleNode(xpath)
                If Not IsNothing(CtlNmNode) Then
                    Dim xpathCaption As System.Xml.XmlNodeList = CtlNmNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xpathCaption.Count > 0 Then
                        xpathCaption.Item(0).InnerText = ResValue
                        flgCaptnAsgn = True
                    End If
                End If
            End If
            If flgCaptnAsgn = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' evOMSessionValue holds "key|value" pairs separated by commas; "A|1,B|2" sets Session("A") to
    ''' "1" and Session("B") to "2". Empty entries, empty keys and entries without a pipe are
    ''' skipped, and text after a second pipe is dropped.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM() As Object
        Try
            Dim StrMulCol() As String
            Dim I As Integer
            Dim icount As Integer
            Dim SesKeyPair() As String
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                StrMulCol = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                icount = StrMulCol.Length - 1
                For I = 0 To icount
                    If Not StrMulCol(I) = "" Then
                        ReDim SesKeyPair(2)
                        SesKeyPair = FnSplit(StrMulCol(I), "|")
                        ' The length check skips entries without a pipe. Those split into a single
                        ' element, and reading index 1 would then fail.
                        If Not SesKeyPair(0) = "" AndAlso SesKeyPair.Length > 1 Then
                            Session(SesKeyPair(0)) = SesKeyPair(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>A split function which converts string into a array</summary>
    ''' <param name = "Value">String value</param>
    ''' <param name = "Splitter">Spliter String</param>
    ''' <returns>Array</returns>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            ' An empty Value gives a one-element array holding an empty string, so callers that
            ' loop over the result see one empty entry.
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function

    Private Function FnCtlSpecTasks(ByVal CtlID As String) As Object
        Try
            ' The match is case-sensitive. Only "CBOCyID" refills a list, here with purpose "CY";
            ' any other id does nothing.
            Select Case CtlID
                Case "CBOCyID"
                    Call FnFillcombo(CBOCyID, "CY")
            End Select
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Both branches compare the text before the first "#" with the toolbar mode in ToolTxt. With
    ''' HdnDynTlBrChange "M#x" and ToolTxt "N", the normal call moves "M#x" into view state and
    ''' clears the field. A later call with IsFrmErrMsg True, made while ToolTxt is "M", puts it
    ''' back into the field and clears the view state copy.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False) As Object
        Try
            If Not IsFrmErrMsg Then
                If Not HdnDynTlBrChange.Value = "" Then
                    Dim StrDynSplit() As String
                    StrDynSplit = Split(HdnDynTlBrChange.Value, "#")
                    If Not StrDynSplit(0) = ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim StrDynSplit() As String
                    StrDynSplit = Split(ViewState("DynTlBar"), "#")
                    If StrDynSplit(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "USER DEFINED FUNCTIONS"

    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String) As Object
        Try
            Dim dsListValues As DataSet
            Dim strControlVal As String
            Dim strSelectedValue As String
            Dim iCount As Integer
            Dim ICnt As Integer
            strControlVal = "<Select>"
            strSelectedValue = ""
            ' evDateTime is refreshed before serializing because the dataset sent to
            ' objOMan.FnRtnListItem includes it.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsListValues = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            ' The current selection is read before the items are cleared, since clearing loses it.
            If Not IsNothing(ctrlName.SelectedItem) Then
                strControlVal = ctrlName.SelectedItem.Text
                strSelectedValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ' The placeholder is always the first item and has an empty value. If the earlier
            ' selection was the placeholder, the lookup below finds it again.
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsListValues.Tables.Count > 0 Then
                With dsListValues.Tables(0)
                    If .Rows.Count > 0 Then
                        iCount = .Rows.Count - 1
                        For ICnt = 0 To iCount
                            ' With two or more columns the first column gives the text and the
                            ' second the value. With a single column it supplies both.
                            If .Columns.Count > 1 Then
                                ctrlName.Items.Add(New ListItem(.Rows(ICnt).Item(0), .Rows(ICnt).Item(1)))
                            Else
                                ctrlName.Items.Add(New ListItem(.Rows(ICnt).Item(0), .Rows(ICnt).Item(0)))
                            End If
                        Next
                    End If
                End With
            End If
            ' The earlier value is selected again only when it is still among the new items, since
            ' FindByValue returns Nothing otherwise.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(strSelectedValue, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(strSelectedValue, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Groups the transaction grid's rows by currency into one ITEMDET row per CyID, summing
    ''' TxnAmount, and hands the XML to objDenom.DenomDet. Example: USD 100, EUR 50, USD 25 gives
    ''' USD 125 and EUR 50, each with DenAmt "0".
    ''' </summary>
    Private Function FnFormDenomXML(ByVal objBOCtrl As TTBusnOptions, Optional ByVal objDenom As CyDenom = Nothing) As Object
        Try
            Dim BlnUpdateCy As Boolean
            Dim IntRow As Integer
            Dim IntCnt As Integer
            Dim IntInnerCnt As Integer
            Dim dsTransamt As New DataSet
            Dim dsDenomAmt As New DataSet
            Dim DouCyAmt As Double
            ' Nothing is built unless denomination is required and a CyDenom is passed; with
            ' objDenom omitted the method returns without changing anything.
            If objBOCtrl.IsDenomReq = TTBusnOptions.TTYesNo.Yes And Not IsNothing(objDenom) Then
                If Not objBOCtrl.GetXML = "" Then
                    dsDenomAmt = New DataSet
                    dsDenomAmt.Tables.Add("Table")
                    Dim cols As DataColumnCollection = dsDenomAmt.Tables(0).Columns
                    dsDenomAmt.Tables(0).TableName = "ITEMDET"
                    IntInnerCnt = 0
                    dsDenomAmt.DataSetName = "DenomDet"
                    With cols
                        .Add("CyID", Type.GetType("System.String"))
                        .Add("Amount", Type.GetType("System.String"))
                        .Add("DenAmt", Type.GetType("System.String"))
                        .Add("TxnType", Type.GetType("System.String"))
                    End With
                    dsTransamt = objTdll.FnXMLToDS(objBOCtrl.GetXML, "")
                    ' BlnUpdateCy is reset only when the result table already has rows. For the
                    ' first transaction row it still holds its default False, so that row always
                    ' adds a new currency row.
                    For IntCnt = 0 To dsTransamt.Tables(0).Rows.Count - 1
                        If Not dsDenomAmt.Tables(0).Rows.Count() <= 0 Then
                            BlnUpdateCy = False
                            ' When no currency matches, DouCyAmt ends holding this row's TxnAmount
                            ' from the Else branch, and that amount seeds the new row below.
                            For IntRow = 0 To dsDenomAmt.Tables(0).Rows.Count - 1
                                If dsTransamt.Tables(0).Rows(IntCnt)("CyID") = dsDenomAmt.Tables(0).Rows(IntRow)("CyID") Then
                                    DouCyAmt = CDbl(dsTransamt.Tables(0).Rows(IntCnt)("TxnAmount")) + DouCyAmt
                                    BlnUpdateCy = True
                                    Exit For
                                Else
                                    DouCyAmt = dsTransamt.Tables(0).Rows(IntCnt)("TxnAmount")
                                End If
                            Next
                        Else
                            DouCyAmt = dsTransamt.Tables(0).Rows(IntCnt)("TxnAmount")
                        End If
                        If BlnUpdateCy = False Then
                            Dim dr As DataRow
                            dr = dsDenomAmt.Tables(0).NewRow
                            dsDenomAmt.Tables(0).Rows.Add(dr)
                            ' IntInnerCnt counts the rows added so far, so it indexes the row just
                            ' appended.
                            With dsDenomAmt.Tables(0).Rows(IntInnerCnt)
                                .Item("CyID") = dsTransamt.Tables(0).Rows(IntCnt)("CyID")
                                .Item("Amount") = DouCyAmt
                                .Item("DenAmt") = "0"
                                ' TxnType comes from the "Option" of the first transaction seen
                                ' for a currency. Later rows of that currency only add to Amount.
                                .Item("TxnType") = dsTransamt.Tables(0).Rows(IntCnt)("Option")
                            End With
                            IntInnerCnt = IntInnerCnt + 1
                        Else
                            For IntRow = 0 To dsDenomAmt.Tables(0).Rows.Count - 1
                                If dsTransamt.Tables(0).Rows(IntCnt)("CyID") = dsDenomAmt.Tables(0).Rows(IntRow)("CyID") Then
                                    ' Amount is a string column, so both sides are converted with
                                    ' CDbl before adding. USD 100 followed by USD 25 stores 125.
                                    dsDenomAmt.Tables(0).Rows(IntRow)("Amount") = CDbl(dsDenomAmt.Tables(0).Rows(IntRow)("Amount")) + CDbl(dsTransamt.Tables(0).Rows(IntCnt)("TxnAmount"))
                                    dsDenomAmt.Tables(0).Rows(IntRow)("DenAmt") = "0"
                                End If
                            Next
                        End If
                    Next
                    objDenom.DenomDet = objTdll.FnXMLInAttrFrmt(dsDenomAmt)
                End If
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

    'Process for retreiving the Session Key words which are seperated by a comma and splitted by a pipe
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String) As Object
        Try
            Dim StrKeyValue() As String
            Dim icount As Integer
            Dim I As Integer
            ' Index 2 carries the toolbar mode, and indexes 3 to 7 fill one control each. A
            ' shorter string fills only the positions it has, and anything past 7 is ignored.
            StrKeyValue = Split(KeyWords, StrSeperator)
            icount = StrKeyValue.Length - 1
            ''Split the string into the array StrKeyValue based on the comma seperator
            For I = 3 To icount
                ''The first index is skipped since its the page name and the array index starts with 3.
                ''The first two index have the page query string and the screen type.All the rest of the
                ''key value pair are retrieved based on this index
                Select Case I
                    Case 3
                        HDNOprBrID.Value = StrKeyValue(3).ToString
                    Case 4
                        ' This position goes through FnSetBlnValue, so only "Y" ticks the box.
                        FnSetBlnValue(CHKCHKForIDH, StrKeyValue(4).ToString)
                    Case 5
                        TXTOprID.Text = StrKeyValue(5).ToString
                    Case 6
                        LBLBusnDt.Text = StrKeyValue(6).ToString
                    Case 7
                        TTNInsGrpID.Text = StrKeyValue(7).ToString
                End Select
            Next
            If StrKeyValue.Length > 2 Then
                Dim StrToolTxtValue As String
                StrToolTxtValue = StrKeyValue(2)
                ' "C" is shown as mode "M" and an empty mode as "Z"; any other mode is used as it
                ' stands. With fewer than three parts the mode is also "Z".
                Select Case StrToolTxtValue
                    Case "C"
                        ToolTxt.Value = "M"
                    Case ""
                        ToolTxt.Value = "Z"
                    Case Else
                        ToolTxt.Value = StrKeyValue(2)
                End Select
                ' Business options are loaded before the denomination and toolbar calls that
                ' follow.
                If Not Session("PRIMARYKEY") Is Nothing Then
                    HDN_HDU_PK_ID.Value = Session("PRIMARYKEY")
                    BtnParent.Visible = True
                    HDNQryVUAcronym.Value = Session("ACRONYM")
                    Call FnLoadBsnsOptns() ''Busn Opt load
                    Call FnFormDenomXML(TTBIntAcctTxn) ''Denom Breakup First time
                    Call FnToolbarActions(ToolTxt.Value, True) ''First time page load corresponding toolbar
                    TTBIntAcctTxn.ShowPending = "Y"  'Show Pending Entries
                End If
                ' The key is cleared whether or not it was present, so a stored primary key is
                ' acted on by one request only.
                Session("PRIMARYKEY") = Nothing
            Else
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only the first character of the operation tag is kept, taken from view state when set and
    ''' from evOprtnTag otherwise. "G" is stored as "N", so "GX" gives "N" and "MX" gives "M".
    ''' </summary>
    Public Function FnAsgnSessionVar() As Object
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
    ''' Reverses FnAsgnSessionVar. Outside view screens ("V") the toolbar mode comes back from
    ''' Session("ParentPgAction"). It is then written to evOprtnTag before FnAssignToDataset runs.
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

    Public Function FnSaveValues() As Object
        Try
            ' Control values must reach the dataset, and the timestamp must be set, before the
            ' dataset is serialized for objOMan.FnSetToDB.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrMsg() As String
            StrMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The second element of the reply is parsed back into ColnEntVar and dsFlds. The first
            ' element becomes the return value, and FnExecuteTask runs only after both steps.
            objXmlMsg.FuncGetXMLString(StrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = StrMsg(0)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function


End Class
