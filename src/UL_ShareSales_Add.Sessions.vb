' Helpers for the page's partial class that move screen state between the query string, a
' pipe-delimited hidden field, session and view state, and that turn returned datasets into client
' script or list items. FnInitScrSessions builds HdnPageQryStrVal, whose second part keys the
' session entries FnGetItAction reads before it hands the stored key string to
' ProcRetKeyFldValFrmSes. FnAsgnSessionVar stores the first letter of the operation tag in
' Session("ParentPgAction"), and FnRetSessionVar reads it back into ToolTxt. FnSaveValues
' serializes dsFlds, sends it through objOMan.FnSetToDB and parses the reply back into the same
' collections.
Imports System.Web.UI.WebControls
Imports System.Xml

Partial Public Class UL_ShareSales_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal as four parts, MID|SCR|MPT|ACR. Each part comes from the query
    ''' string when it is present and non-empty, otherwise from the same position (1 to 4) of the
    ''' previous hidden value, so the parameters survive postbacks that carry no query string.
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            ' The old value is captured first because the fallbacks below read from it while the
            ' field itself is being overwritten.
            Dim StrHdn As String = HdnPageQryStrVal.Value
            ' A missing key returns Nothing, which VB compares equal to "", so a missing and an
            ' empty parameter both take the fallback.
            If Request.QueryString.Item("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString.Item("MID") + "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrHdn, 1) + "|"
            End If
            If Request.QueryString.Item("SCR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString.Item("SCR") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrHdn, 2) + "|"
            End If
            If Request.QueryString.Item("MPT") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString.Item("MPT") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrHdn, 3) + "|"
            End If
            If Request.QueryString.Item("ACR") <> "" Then
                ' The last part gets no trailing pipe, so the value always holds exactly three
                ' separators.
                HdnPageQryStrVal.Value += Request.QueryString.Item("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrHdn, 4)
            End If
            ' HdnStrTag is only overwritten when the ACR part is non-empty; otherwise it keeps
            ' whatever it held before.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Ctrl is late-bound, so any object with a Checked property works; the "Y"/"N" result is the
    ''' form FnSetBlnValue reads back.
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
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            ' Only an exact "Y" checks the control; "y", "" or any other text unchecks it.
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
    ''' Maps DBNull to "" or 0 according to the type name, which is trimmed and compared
    ''' case-insensitively. It then removes all CR and LF characters and trims, so numbers come back
    ''' as text, e.g. DBNull with "int32" gives "0". Type names not listed get no DBNull mapping.
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType) ' FOR FORMATTING NULL VALUES
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then
                        strValue = ""
                    End If
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then
                        strValue = 0
                    End If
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
    ''' CHILD=YES sets true, and CHILD=NO or a missing key sets false. Any other value leaves
    ''' IsChildPage as it was, and that value is still copied into view state.
    ''' </summary>
    Private Function FnVerifyChildPage()
        Try
            If Request.QueryString.Item("CHILD") Is Nothing Then
                IsChildPage = False
            ElseIf Request.QueryString.Item("CHILD") = "YES" Then
                IsChildPage = True
            ElseIf Request.QueryString.Item("CHILD") = "NO" Then
                IsChildPage = False
            End If
            ViewState.Add("IsChildPage", IsChildPage)
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetItAction()
        Try
            ' The key is the SCR part of the hidden field built by FnInitScrSessions, so that
            ' method must run first.
            Dim StrKey As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' Both session entries must exist. The parent toolbar action becomes the evOprtnTag
            ' column value, and the CALLED string restores the key fields.
            If Session(StrKey & "PrntTlBarAXN") IsNot Nothing Then
                If Session(StrKey & "CALLED") IsNot Nothing Then
                    FnChangeColValues("evOprtnTag", Session(StrKey & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrKey & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Emits one script line per TBLOMTASK row with a non-empty CTLID, in the form
    ''' FnTaskGroupsProp('id','enable','visible','readonly','rowhide','clearctl') followed by CRLF,
    ''' with the flags lower-cased. Rows without CTLID are skipped.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            ' StrApnd starts as Nothing; with no qualifying rows, Nothing is returned, which the
            ' caller's comparison with "" treats as empty.
            Dim StrApnd As String
            For Count As Integer = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim dr As DataRow = dsFlds.Tables("TBLOMTASK").Rows(Count)
                Dim StrFocusToCtrl As String
                Dim StrCtlID As String = ""
                StrCtlID = Trim(FnChkDBNull(dr.Item("CTLID"), "String"))
                Dim strEnbl As String = LCase(Trim(FnChkDBNull(dr.Item("ENABLE"), "String")))
                Dim strVi As String = LCase(Trim(FnChkDBNull(dr.Item("VISIBLE"), "String")))
                Dim strReadO As String = LCase(Trim(FnChkDBNull(dr.Item("READONLY"), "String")))
                Dim strRowHide As String = LCase(Trim(FnChkDBNull(dr.Item("ROWHIDE"), "String")))
                Dim strClearCtl As String = LCase(Trim(FnChkDBNull(dr.Item("CLEARCTL"), "String")))
                StrFocusToCtrl = Trim(FnChkDBNull(dr.Item("FOCUSTOCTRL"), "String"))
                If StrCtlID <> "" Then
                    StrApnd = StrApnd & "FnTaskGroupsProp('" & StrCtlID & "','" & strEnbl & "','" & strVi & "','" & strReadO & "','" & strRowHide & "','" & strClearCtl & "')" & vbCrLf
                    If StrFocusToCtrl <> "" Then
                        ' Every qualifying row with a FOCUSTOCTRL value writes to the same view
                        ' state key.
                        ViewState.Add("FocusToCtrl", StrFocusToCtrl)
                    End If
                End If
            Next
            Return StrApnd
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Stores the generated script in view state and registers it. The second argument tells
    ''' ProcRegStartOMTask whether a startup script named "OMTask" already exists.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try

            Dim StrReturn As String = FnOMTaskGroupsProp(dsFlds)
            If StrReturn <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState.Add("OMTaskGroup", StrReturn)
                    Call ProcRegStartOMTask(StrReturn, False)
                Else
                    ViewState.Add("OMTaskGroup", StrReturn)
                    Call ProcRegStartOMTask(StrReturn, True)
                End If
                ' View state persists across postbacks, so a focus target stored by an earlier
                ' request can still apply here.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' When ResValue is non-empty, finds the first DETAIL/Table whose PageCtlName equals StrName
    ''' and overwrites its first PageCtlCaption with ResValue. The document is changed in place.
    ''' ResValue is returned only if a caption was written; otherwise strCaptn is returned, e.g.
    ''' ResValue "" leaves the document untouched and returns strCaptn.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim Iscap As Boolean = False
            If ResValue <> Nothing Then
                Dim strPath As String = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                Dim NDLst As XmlNode = xmlDoc.SelectSingleNode(strPath)
                If Not IsNothing(NDLst) Then
                    Dim NDCapLst As XmlNodeList = NDLst.ParentNode.SelectNodes("PageCtlCaption")
                    If NDCapLst.Count > 0 Then
                        NDCapLst.Item(0).InnerText = ResValue
                        Iscap = True
                    End If
                End If
            End If
            If Iscap = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Copies evOMSessionValue, shaped as name|value,name|value, into session. Entries with an
    ''' empty name or no pipe are skipped, and parts after the second are ignored. Example: "A|1,,B"
    ''' sets only Session("A") = "1".
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            Dim StrOMSESSIONVAL As String
            Dim StrOMSESSIONVAR(), StrOneSESSIONVAR() As String
            If FnRtnColValue("evOMSessionValue") <> "" Then
                StrOMSESSIONVAL = FnRtnColValue("evOMSessionValue")
                StrOMSESSIONVAR = FnSplit(StrOMSESSIONVAL, ",")
                For Cnt As Integer = 0 To StrOMSESSIONVAR.Length - 1
                    If StrOMSESSIONVAR(Cnt) <> "" Then
                        ReDim StrOneSESSIONVAR(2)
                        StrOneSESSIONVAR = FnSplit(StrOMSESSIONVAR(Cnt), "|")
                        If StrOneSESSIONVAR(0) <> "" AndAlso StrOneSESSIONVAR.Length > 1 Then
                            Session(StrOneSESSIONVAR(0)) = StrOneSESSIONVAR(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Thin wrapper over the VB Split function, which returns a one-element array when the
    ''' separator does not occur.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only CBOCyID has a control-specific task; any other ID does nothing.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOCyID"
                    FnFillcombo(CBOCyID, "CY")
            End Select
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' HdnDynTlBrChange holds "#"-separated text whose first part is compared with the toolbar mode
    ''' in ToolTxt. Normally a value for a different mode is parked in view state and the field is
    ''' cleared. On the error-message path the parked value is restored once ToolTxt matches its
    ''' mode, e.g. "M#..." parked while ToolTxt is "Z" comes back when ToolTxt is "M".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    Dim Strval() As String = Split(HdnDynTlBrChange.Value, "#")
                    If Strval(0) <> ToolTxt.Value Then
                        ViewState.Add("DynTlBar", HdnDynTlBrChange.Value)
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim Strval() As String = Split(ViewState("DynTlBar"), "#")
                    If Strval(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reloads the drop-down from objOMan.FnRtnListItem, passing the serialized dsFlds with a fresh
    ''' timestamp. The list is rebuilt with a "&lt;Select&gt;" item of value "" first, and the
    ''' earlier selection is kept when its value still exists.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim strSelCy As String = "<Select>"
            Dim StrSelCyID As String = ""
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim dsCombo As DataSet = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            ' The selection must be read before Items.Clear, which would discard it.
            If Not IsNothing(ctrlName.SelectedItem) Then
                strSelCy = ctrlName.SelectedItem.Text
                StrSelCyID = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsCombo.Tables.Count > 0 Then
                Dim DTbl As DataTable = dsCombo.Tables(0)
                If DTbl.Rows.Count > 0 Then
                    For Count As Integer = 0 To DTbl.Rows.Count - 1
                        ' With two or more columns, column 0 is the text and column 1 the value;
                        ' with one column, it serves as both.
                        If DTbl.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(DTbl.Rows(Count).Item(0), DTbl.Rows(Count).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(DTbl.Rows(Count).Item(0), DTbl.Rows(Count).Item(0)))
                        End If
                    Next
                End If
                DTbl = Nothing
            End If
            ' A previous empty value matches the "<Select>" item, so an unselected list stays on
            ' it.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(StrSelCyID, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(StrSelCyID, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function


    Private Function FnFormDenomXML(ByVal objBOCtrl As TTBusnOptions, Optional ByVal objDenom As CyDenom = Nothing)
        Try
            Dim dsRtn As New DataSet
            Dim dsXML As New DataSet
            ' Nothing is built unless denominations are required, a CyDenom is passed and the
            ' control returns XML. A call with Nothing for objDenom does no work.
            If objBOCtrl.IsDenomReq = TTBusnOptions.TTYesNo.YES And Not IsNothing(objDenom) Then

                ' Groups the rows of GetXML by CyID into an ITEMDET table in a DenomDet dataset.
                ' The table needs CyID, TxnAmount and Option columns in its first table. Amounts
                ' are summed per CyID, DenAmt is "0", and TxnType comes from the first row seen
                ' for each CyID.
                If objBOCtrl.GetXML <> "" Then
                    Dim DS1 As DataSet = New DataSet
                    DS1.Tables.Add("Table")
                    Dim dtColl As DataColumnCollection = DS1.Tables(0).Columns
                    DS1.Tables(0).TableName = "ITEMDET"
                    Dim DSValue As Double
                    Dim Bln As Boolean
                    Dim Indx As Integer = 0
                    DS1.DataSetName = "DenomDet"
                    With (dtColl)
                        .Add("CyID", Type.GetType("System.String"))
                        .Add("Amount", Type.GetType("System.String"))
                        .Add("DenAmt", Type.GetType("System.String"))
                        .Add("TxnType", Type.GetType("System.String"))
                    End With
                    Dim DS As DataSet
                    DS = objTdll.FnXMLToDS(objBOCtrl.GetXML, "")
                    Dim I As Integer
                    Dim J As Integer
                    ' Trace for rows (A,10),(B,5),(A,3): A is added with 10 and B with 5; the
                    ' third row matches A, sets Bln, and the second J loop raises A to 13.
                    For I = 0 To DS.Tables(0).Rows.Count - 1
                        If DS1.Tables(0).Rows.Count > 0 Then
                            Bln = False
                            For J = 0 To DS1.Tables(0).Rows.Count - 1
                                If DS.Tables(0).Rows(I).Item("CyID") = DS1.Tables(0).Rows(J).Item("CyID") Then
                                    DSValue = CDbl(DS.Tables(0).Rows(I).Item("TxnAmount")) + DSValue
                                    Bln = True
                                    Exit For
                                Else
                                    DSValue = (DS.Tables(0).Rows(I).Item("TxnAmount"))
                                End If
                            Next
                        Else
                            DSValue = (DS.Tables(0).Rows(I).Item("TxnAmount"))
                        End If
                        If Bln = False Then
                            Dim DNRW As DataRow = DS1.Tables(0).NewRow
                            DS1.Tables(0).Rows.Add(DNRW)
                            ' Indx equals the row count before the add, so it indexes the row just
                            ' appended.
                            Dim DSRW As DataRow = DS1.Tables(0).Rows(Indx)
                            DSRW.Item("CyID") = DS.Tables(0).Rows(I).Item("CyID")
                            DSRW.Item("Amount") = DSValue
                            DSRW.Item("DenAmt") = "0"
                            DSRW.Item("TxnType") = DS.Tables(0).Rows(I).Item("Option")
                            Indx += 1
                        Else
                            For J = 0 To DS1.Tables(0).Rows.Count - 1
                                If DS.Tables(0).Rows(I).Item("CyID") = DS1.Tables(0).Rows(J).Item("CyID") Then
                                    DS1.Tables(0).Rows(J).Item("Amount") = CDbl(DS1.Tables(0).Rows(J).Item("Amount")) + CDbl(DS.Tables(0).Rows(I).Item("TxnAmount"))
                                    DS1.Tables(0).Rows(J).Item("DenAmt") = "0"
                                End If
                            Next
                        End If
                    Next
                    ' The grouped table is handed to objDenom in the form produced by
                    ' objTdll.FnXMLInAttrFrmt.
                    objDenom.DenomDet = objTdll.FnXMLInAttrFrmt(DS1)
                End If
            End If

        Catch
            Throw
        End Try
    End Function

    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            ' Parts 3 to 7 fill the key fields. Looping only up to the array length means a short
            ' string fills only the fields it has, and parts after 7 are ignored.
            Dim arrValues() As String = Split(KeyWords, StrSeperator)
            For i As Integer = 3 To arrValues.Length - 1
                Select Case i
                    Case 3 : HDNOprBrID.Value = arrValues(3).ToString
                    Case 4 : FnSetBlnValue(CHKCHKForIDH, arrValues(4).ToString)
                    Case 5 : TXTOprID.Text = arrValues(5).ToString
                    Case 6 : LBLBusnDt.Text = arrValues(6).ToString
                    Case 7 : TTNInsGrpID.Text = arrValues(7).ToString
                End Select
            Next
            ' Part 2 selects the toolbar mode: "C" becomes "M", "" becomes "Z", and anything else
            ' is used as is. With fewer than three parts the mode is "Z".
            If arrValues.Length > 2 Then
                Select Case arrValues(2)
                    Case "C"
                        ToolTxt.Value = "M"
                    Case "" 'Handling second time based on the condition
                        ToolTxt.Value = "Z"
                    Case Else
                        ToolTxt.Value = arrValues(2)
                End Select
                ' With a primary key in session, the parent link is shown, business options are
                ' reloaded and the toolbar action runs. The FnFormDenomXML call passes Nothing, so
                ' its guard skips all work.
                If Session("PRIMARYKEY") IsNot Nothing Then
                    HDN_HDU_PK_ID.Value = Session("PRIMARYKEY")
                    BtnParent.Visible = True
                    HDNQryVUAcronym.Value = Session("ACRONYM")
                    FnLoadBsnsOptns()
                    FnFormDenomXML(TTBShrSales, Nothing)
                    FnToolbarActions(ToolTxt.Value, True)
                    TTBShrSales.ShowPending = "Y"
                End If
                ' Cleared inside this branch so that a stored key drives only one restore.
                Session("PRIMARYKEY") = Nothing
            Else
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Prefers ViewState("OprtnTagTemp") and falls back to the evOprtnTag column; an empty string
    ''' counts as missing. Only the first letter is stored, with "G" mapped to "N", e.g. "GX" gives
    ''' "N" and "M1" gives "M".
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
    Public Function FnRetSessionVar()
        Try
            ' Screen type "V" forces view mode whatever the session holds. The mode is then
            ' written to evOprtnTag and pushed into the dataset.
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = Session("ParentPgAction")
            End If
            Call FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            Call FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function
    Public Function FnSaveValues()
        Try
            ' Control values must reach dsFlds before serialization, and the timestamp is
            ' refreshed just before the send.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrArrRtn() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The reply must hold at least two elements: element 1 is XML parsed back into
            ' ColnEntVar and dsFlds, and element 0 becomes the return value.
            objXmlMsg.FuncGetXMLString(StrArrRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = StrArrRtn(0)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
End Class
