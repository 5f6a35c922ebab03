' Helper routines for the customer-entry page. They keep a pipe-delimited hidden field holding
' four query-string values, whose second segment names the session keys that FnGetItAction reads.
' They convert between check states and Y/N, clean database values, and fill drop-down and
' check-box lists with items returned by objOMan, restoring the earlier selection after each
' reload. They also turn TBLOMTASK rows into client script calls. Several ViewState entries carry
' state between postbacks: IsChildPage, FocusToCtrl, OMTaskGroup and DynTlBar.
Imports System.Data
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class UL_CustomerMaster_Add
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal as MID|SCR|MPT|ACR. Each segment comes from the query string when
    ''' it is present, otherwise from the same position of the previous hidden value, so the values
    ''' survive postbacks that lack the query string. Example: previous "M1|S1|P1|A1" and a request
    ''' with only SCR=S2 gives "M1|S2|P1|A1".
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            Dim StrEnqPageValues As String
            ' The old value is kept before the field is overwritten, because every fallback branch
            ' below reads from it.
            StrEnqPageValues = HdnPageQryStrVal.Value
            ' An absent key returns Nothing, and VB string comparison treats Nothing as "", so a
            ' missing key counts as empty.
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrEnqPageValues, 1) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(StrEnqPageValues, 2) & "|"
            End If

            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(StrEnqPageValues, 3) & "|"
            End If


            If Request.QueryString("ACR") <> "" Then
                ' ACR is the last segment, so no separator follows it.
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(StrEnqPageValues, 4)
            End If
            ' HdnStrTag changes only when the fourth segment is non-empty; otherwise its earlier
            ' value stays.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Ctrl is late-bound, so any object with a Checked property works: "Y" when checked, "N"
    ''' otherwise.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl) As String
        Try
            If Ctrl.Checked = True Then
                FnRtnBlnValue = "Y"
            Else
                FnRtnBlnValue = "N"
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only an exact "Y" checks the control; "y", "" or any other value clears it.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else : Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' DBNull becomes "" for String or 0 for the numeric type names; the type name is trimmed and
    ''' compared case-insensitively. The value then loses its line breaks and is trimmed, so numbers
    ''' come back as text. Example: " AB" &amp; vbCrLf &amp; "C " gives "ABC".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            ' vbCrLf is removed first, then any lone CR or LF that is left.
            strValue = Replace(strValue, Constants.vbCrLf, "")
            strValue = Replace(strValue, Constants.vbCr, "")
            strValue = Replace(strValue, Constants.vbLf, "")
            FnChkDBNull = Trim(strValue)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' CHILD absent gives False, "YES" gives True, "NO" gives False; any other value leaves
    ''' IsChildPage unchanged before it is saved to ViewState.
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
    ''' The screen name from segment two prefixes the session keys, so FnInitScrSessions must have
    ''' filled HdnPageQryStrVal first. The action is copied into evOprtnTag only when both
    ''' PrntTlBarAXN and CALLED exist.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim strScrName As String
            strScrName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strScrName & "PrntTlBarAXN") Is Nothing Then
                If Not Session(strScrName & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(strScrName & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(strScrName & "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Emits one FnTaskGroupsProp call per TBLOMTASK row with a non-empty CTLID, each line ended by
    ''' CRLF, with the flag values lowercased. Example: CTLID=TxtName, ENABLE=Y, VISIBLE=N and the
    ''' rest empty gives FnTaskGroupsProp('TxtName','y','n','',''). With no qualifying rows the
    ''' result stays Nothing, which callers comparing with "" treat as empty.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim i As Integer
            Dim dRow As DataRow
            Dim CtrlId, CtrlProp, CtrlReadOnly, CtrlRowHide, CtrlClear, IsEnable, IsVisible, FocusToCtrl As String
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                dRow = dsFlds.Tables("TBLOMTASK").Rows(i)
                CtrlId = ""
                CtrlId = Trim(FnChkDBNull(dRow("CTLID"), "String"))
                IsEnable = LCase(Trim(FnChkDBNull(dRow("ENABLE"), "String")))
                IsVisible = LCase(Trim(FnChkDBNull(dRow("VISIBLE"), "String")))
                CtrlReadOnly = LCase(Trim(FnChkDBNull(dRow("READONLY"), "String")))
                CtrlRowHide = LCase(Trim(FnChkDBNull(dRow("ROWHIDE"), "String")))
                CtrlClear = LCase(Trim(FnChkDBNull(dRow("CLEARCTL"), "String")))
                FocusToCtrl = Trim(FnChkDBNull(dRow("FOCUSTOCTRL"), "String"))
                If CtrlId <> "" Then
                    CtrlProp = CtrlProp & "FnTaskGroupsProp('" & CtrlId & "','" & IsEnable & "','" & IsVisible & "','" & CtrlReadOnly & "','"
                    CtrlProp = CtrlProp & CtrlRowHide & "','" & CtrlClear & "')" & vbCrLf
                    ' A later row overwrites an earlier focus target. ViewState is not cleared
                    ' here, so a target from an earlier call remains when no row supplies one.
                    If FocusToCtrl <> "" Then ViewState("FocusToCtrl") = FocusToCtrl
                End If
                dRow = Nothing
            Next
            Return CtrlProp
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' An empty script does nothing, not even set focus. Otherwise the script is stored in
    ''' ViewState, and ProcRegStartOMTask is told, through its flag, whether a startup script keyed
    ''' OMTask is already registered.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strOMTaskGrpString As String
            strOMTaskGrpString = FnOMTaskGroupsProp(dsFlds)
            If strOMTaskGrpString <> "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = strOMTaskGrpString
                    ProcRegStartOMTask(strOMTaskGrpString, False)
                Else
                    ViewState("OMTaskGroup") = strOMTaskGrpString
                    ProcRegStartOMTask(strOMTaskGrpString, True)
                End If
                ' The focus target can come from an earlier postback, since ViewState persists.
                If ViewState("FocusToCtrl") <> Nothing Then SetFocus(ViewState("FocusToCtrl"))
            End If


        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Updates xmlDoc in place: the first PageCtlCaption of the DETAIL/Table row whose PageCtlName
    ''' equals StrName gets ResValue, and ResValue is returned. When ResValue is empty or Nothing,
    ''' or no row or caption is found, strCaptn is returned and the document is untouched.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim nodelist As XmlNodeList
        Dim tmpxmlnode As XmlNode
        Dim Found As Boolean = False
        Try
            If ResValue <> Nothing Then
                tmpxmlnode = xmlDoc.SelectSingleNode("DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName")
                If Not IsNothing(tmpxmlnode) Then
                    nodelist = tmpxmlnode.ParentNode.SelectNodes("PageCtlCaption")
                    If nodelist.Count > 0 Then
                        nodelist.Item(0).InnerText = ResValue
                        Found = True
                    End If

                End If
            End If
            If Found = True Then
                FnAsgnCaptn = ResValue
            Else
                FnAsgnCaptn = strCaptn
            End If
        Catch
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Reads evOMSessionValue as comma-separated key|value pairs and stores each one in Session.
    ''' Example: "A|1,,B|2|x,C" sets Session("A")="1" and Session("B")="2". The empty entry and "C",
    ''' which has no value part, are skipped, and parts after the second are ignored.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then

                Dim cntIno As Integer
                Dim StrSessArrays() As String = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                Dim iEnd As Integer = StrSessArrays.Length - 1
                For cntIno = 0 To iEnd
                    If StrSessArrays(cntIno) <> "" Then
                        ' This preallocated array is replaced by FnSplit's result on the next
                        ' line, so its size plays no part.
                        Dim ResultArr As String() = New String(2) {}
                        ResultArr = FnSplit(StrSessArrays(cntIno), "|")
                        If ResultArr(0) <> "" AndAlso ResultArr.Length > 1 Then

                            Session(ResultArr(0)) = ResultArr(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' VB Split on an empty string returns one empty element, not an empty array, so callers loop
    ''' once over "".
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Maps a control ID to the purpose code used to load its items; IDs not listed do nothing.
    ''' CBOTitle and CBOTitleShrtDescr share TSD. CKLChargeId is the one check-box list, and
    ''' HDNAcctCharge receives its selection.
    ''' </summary>
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID

                Case "CBOTitleShrtDescr"
                    FnFillcombo(CBOTitleShrtDescr, "TSD")
                Case "CBOGender"
                    FnFillcombo(CBOGender, "Gendr")
                Case "CBOGradeLevel"
                    FnFillcombo(CBOGradeLevel, "CUSGRdLVL")
                Case "CBOCustomerType"
                    FnFillcombo(CBOCustomerType, "CUSTYPE")
                Case "CBOWhetherRepatriate"
                    FnFillcombo(CBOWhetherRepatriate, "com")
                Case "CBOAcctCyID"
                    FnFillcombo(CBOAcctCyID, "CY")
                Case "CKLChargeId"
                    FnFillChkList(CKLChargeId, "LCharge", HDNAcctCharge)
                Case "CBOIncTaxReq"
                    FnFillcombo(CBOIncTaxReq, "ITREQ")
                Case "CBOEducation"
                    FnFillcombo(CBOEducation, "Edu")
                Case "CBOOccupation"
                    FnFillcombo(CBOOccupation, "Occu")
                Case "CBOProffession"
                    FnFillcombo(CBOProffession, "Prof")
                Case "CBOEmployedIn"
                    FnFillcombo(CBOEmployedIn, "EmpIn")
                Case "CBOGrade"
                    FnFillcombo(CBOGrade, "Grade")
                Case "CBOAnnualIncome"
                    FnFillcombo(CBOAnnualIncome, "AInc")
                Case "CBOHeadofthefamily"
                    FnFillcombo(CBOHeadofthefamily, "Com")
                Case "CBOWhetherStaff"
                    FnFillcombo(CBOWhetherStaff, "CusCat")
                Case "CBOMaritalStatus"
                    FnFillcombo(CBOMaritalStatus, "Marital")
                Case "CBOSurType"
                    FnFillcombo(CBOSurType, "SURTYPE")
                Case "CBOTitle"
                    FnFillcombo(CBOTitle, "TSD")
                Case "CBODepndReln"
                    FnFillcombo(CBODepndReln, "RelTy")


            End Select
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Compares the part before the first "#" with ToolTxt. On the normal path, a changed toolbar
    ''' text is moved from HdnDynTlBrChange into ViewState. On the error path, it is moved back once
    ''' ToolTxt matches again. Example: hidden "Save#x" with ToolTxt "Edit" parks "Save#x"; a later
    ''' error with ToolTxt "Save" restores it.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    Dim StrSplitToolBarTxt As String() = Split(HdnDynTlBrChange.Value, "#")
                    If StrSplitToolBarTxt(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim StrSplitToolBarTxt As String() = Split(ViewState("DynTlBar"), "#")
                    If StrSplitToolBarTxt(0) = ToolTxt.Value Then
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
    ''' The hidden field gets the raw string before matching. Entries with no matching item value
    ''' are ignored, and Exit For selects only the first item when values repeat.
    ''' </summary>
    Public Function FnSetToChkLst(ByVal ChkLstCtrl As System.Web.UI.WebControls.CheckBoxList, ByVal SelectedItems As String, ByVal HdnCtrl As System.Web.UI.HtmlControls.HtmlInputHidden)
        Try
            Dim icnt As Integer
            Dim jcnt As Integer
            HdnCtrl.Value = SelectedItems
            Dim ChkLstItems As String() = Split(SelectedItems, "|")
            ChkLstCtrl.ClearSelection()
            For icnt = 0 To ChkLstItems.Length - 1
                For jcnt = 0 To ChkLstCtrl.Items.Count - 1
                    If ChkLstItems(icnt) = ChkLstCtrl.Items.Item(jcnt).Value Then
                        ChkLstCtrl.Items.Item(jcnt).Selected = True
                        Exit For
                    End If
                Next
            Next
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The current selection is read before reloading so it can be reapplied. When no rows come
    ''' back the old items are kept, because Clear runs only when rows exist. HdnCtrl is written
    ''' only when something was selected before.
    ''' </summary>
    Private Function FnFillChkList(ByVal ctrlName As CheckBoxList, ByVal strPurpose As String, ByVal HdnCtrl As System.Web.UI.HtmlControls.HtmlInputHidden)
        Try
            Dim strSelVal As String = ""
            strSelVal = FnGetFromChkLst(ctrlName)
            Dim iRwCnt As Integer
            Dim objDs As DataSet
            Dim objDataTable As DataTable
            ' evDateTime is refreshed before the request XML is built on the next line.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            objDs = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If objDs.Tables.Count > 0 Then
                objDataTable = objDs.Tables(0)
                If objDataTable.Rows.Count > 0 Then
                    ctrlName.Items.Clear()
                    For iRwCnt = 0 To objDataTable.Rows.Count - 1
                        If objDataTable.Columns.Count > 1 Then
                            ' With two or more columns, column 0 is the text and column 1 the
                            ' value; with one column, both use column 0.
                            ctrlName.Items.Add(New ListItem(objDataTable.Rows(iRwCnt).Item(0), objDataTable.Rows(iRwCnt).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(objDataTable.Rows(iRwCnt).Item(0), objDataTable.Rows(iRwCnt).Item(0)))
                        End If
                    Next
                End If
                objDataTable = Nothing
            End If
            If strSelVal <> "" Then
                FnSetToChkLst(ctrlName, strSelVal, HdnCtrl)
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the check-box version, this always clears the list and adds a "&lt;Select&gt;"
    ''' placeholder with value "", so an empty result leaves only the placeholder.
    ''' </summary>
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Dim cvalue As String = "<Select>"
        Dim cId As String = ""
        Dim iRwCnt As Integer
        Dim objDs As DataSet
        Dim objDataTable As DataTable
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            objDs = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            ' The prior choice is captured by value before Clear discards the items.
            If Not IsNothing(ctrlName.SelectedItem) Then
                cvalue = ctrlName.SelectedItem.Text
                cId = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If objDs.Tables.Count > 0 Then
                objDataTable = objDs.Tables(0)
                If objDataTable.Rows.Count > 0 Then
                    For iRwCnt = 0 To objDataTable.Rows.Count - 1
                        If objDataTable.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(objDataTable.Rows(iRwCnt).Item(0), objDataTable.Rows(iRwCnt).Item(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(objDataTable.Rows(iRwCnt).Item(0), objDataTable.Rows(iRwCnt).Item(0)))
                        End If
                    Next
                End If
                objDataTable = Nothing
            End If
            ' Restore the earlier choice by value when it is still listed. With nothing chosen
            ' before, cId is "" and this picks the "<Select>" placeholder added above.
            Dim selItem As ListItem = ctrlName.Items.FindByValue(FnChkDBNull(cId, "String"))
            ' A prior value missing from the new list leaves no item explicitly selected.
            If Not IsNothing(selItem) Then selItem.Selected = True

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Turns every column of the first table into an element mapping and re-serialises, so
    ''' attribute-form values come back as child elements. Blank or whitespace input returns "", and
    ''' non-blank input must yield at least one table.
    ''' </summary>
    Private Function FnChangeAttrib(ByVal HdnCtlXml As String) As String
        Try
            If Trim(HdnCtlXml) <> "" Then
                Dim objDs As New DataSet()
                objDs = objTdll.FnXMLToDS(HdnCtlXml, "")
                For Each Col As DataColumn In objDs.Tables(0).Columns
                    Col.ColumnMapping = MappingType.Element
                Next
                ' GetXml on the owning DataSet serialises every table, not only the first.
                HdnCtlXml = objDs.Tables(0).DataSet.GetXml
            Else
                HdnCtlXml = ""
            End If
            Return HdnCtlXml
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Joins the values of selected items with "|" in list order, giving "" when nothing is
    ''' selected; FnSetToChkLst reads this format back. Because the running string is trimmed, a
    ''' whitespace-only first value is replaced by the next selected value.
    ''' </summary>
    Public Function FnGetFromChkLst(ByVal ChkLstCtrl As System.Web.UI.WebControls.CheckBoxList) As String
        Try
            Dim icnt As Integer
            Dim SelectString As String = ""
            For icnt = 0 To ChkLstCtrl.Items.Count - 1
                If ChkLstCtrl.Items(icnt).Selected = True Then
                    If Trim(SelectString) = "" Then
                        SelectString = ChkLstCtrl.Items(icnt).Value
                    Else
                        SelectString = Trim(SelectString) & "|" & ChkLstCtrl.Items(icnt).Value
                    End If
                End If
            Next
            FnGetFromChkLst = SelectString
        Catch
            Throw
        End Try
    End Function
End Class
