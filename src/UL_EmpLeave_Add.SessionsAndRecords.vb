' Helper routines for the leave-entry page. They rebuild the pipe-separated page parameters from
' the query string or from the last postback, convert between controls, database values and Y/N
' flags, and turn task-group rows into client script. The toolbar action moves between ToolTxt,
' the evOprtnTag column, ViewState and Session, so a page can restore its parent's action and key
' fields. Every data operation follows one order: copy controls into the dataset, stamp
' evDateTime, serialise ColnEntVar and dsFlds to XML, call objOMan, load the returned XML back,
' then run FnExecuteTask.
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Xml
Imports System.Data
Imports System.Web.UI.Page
Imports WELNONOFRW.FRW.TTXMLMessage
Imports System.Reflection
Imports WELNONOFRW.FRW.TTDeveloper

Partial Public Class UL_EmpLeave_Add
    Inherits System.Web.UI.Page

    '**
    '*** Function  to initialize the web page and collect querystring parameters
    '*** into Hidden variables
    '**
    Private Function FnInitScrSessions()
        Try
            ' Builds HdnPageQryStrVal as "MID|SCR|MPT|ACR". Each field takes the query-string
            ' value when it is present and otherwise keeps the matching field from the previous
            ' postback, so the parameters survive postbacks that carry no query string.
            Dim StrTmp As String
            Dim HdnTmp As HtmlInputHidden
            ' The old value must be captured here, because the next step overwrites the hidden
            ' field before fields 2 to 4 are read back from it.
            StrTmp = HdnPageQryStrVal.Value

            '** Module ID
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrTmp, 1) & "|"
            End If

            '** Screen ID
            If Request.QueryString("SCR") <> "" Then
                ' HdnTmp refers to the same control, so each step appends to the value that is
                ' being built.
                HdnTmp = HdnPageQryStrVal
                HdnTmp.Value = HdnTmp.Value + Request.QueryString("SCR") & "|"
            Else
                HdnTmp = HdnPageQryStrVal
                HdnTmp.Value = HdnTmp.Value + FnRetPageHdnVal(StrTmp, 2) & "|"
            End If

            '** PARENT PAGE TYPE
            If Request.QueryString("MPT") <> "" Then
                HdnTmp = HdnPageQryStrVal
                HdnTmp.Value = HdnTmp.Value + Request.QueryString("MPT") & "|"
            Else
                HdnTmp = HdnPageQryStrVal
                HdnTmp.Value = HdnTmp.Value + FnRetPageHdnVal(StrTmp, 3) & "|"
            End If

            '** Account Reference
            If Request.QueryString("ACR") <> "" Then
                ' The last field gets no trailing separator, so the finished value has exactly
                ' four fields.
                HdnTmp = HdnPageQryStrVal
                HdnTmp.Value = HdnTmp.Value + Request.QueryString("ACR")
            Else
                HdnTmp = HdnPageQryStrVal
                HdnTmp.Value = HdnTmp.Value + FnRetPageHdnVal(StrTmp, 4)
            End If

            '** Account Reference
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function

    '**
    '*** Functiont o return the boolean value (Y/N) of the radiobox/checkbox passed
    '**
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            ' Ctrl is late-bound, so any control with a Checked property works. A control without
            ' one raises an error at run time.
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch
            Throw
        End Try
    End Function

    '**
    '*** Function to set the radiobox/checkbox passed depending on the given values
    '**
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            ' Only an exact upper-case "Y" checks the control. "y", "", or any other value
            ' unchecks it.
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try
    End Function

    '**
    '*** Function to check DBnull values coming from the Data Layer
    '**
    Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            ' CR/LF pairs go first, then stray CR and LF, so "ab" & vbCrLf & "cd " comes back as
            ' "abcd". A numeric 0 comes back as the string "0".
            strValue = Replace(strValue, Chr(13) & Chr(10), "")
            strValue = Replace(strValue, Chr(13), "")
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    Private Function FnVerifyChildPage()
        Try
            ' An absent CHILD gives False, "YES" gives True and "NO" gives False. Any other value
            ' leaves IsChildPage as it was, and the result is kept in ViewState for later
            ' postbacks.
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            Else
                If Request.QueryString("CHILD") = "YES" Then
                    IsChildPage = True
                ElseIf Request.QueryString("CHILD") = "NO" Then
                    IsChildPage = False
                End If
            End If
            ViewState("IsChildPage") = IsChildPage

        Catch
            Throw
        End Try
    End Function

    Private Function FnGetItAction()
        Try
            Dim StrTmp As String
            ' Field 2 of the page parameters is the screen ID. It prefixes the Session keys, so
            ' each screen reads only its own hand-off values.
            StrTmp = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            ' Both keys must exist. The parent's toolbar action goes into evOprtnTag first, and
            ' then the key fields and action are restored from the "CALLED" string.
            If Not (Session(StrTmp + "PrntTlBarAXN") Is Nothing) Then
                If Not (Session(StrTmp + "CALLED") Is Nothing) Then
                    FnChangeColValues("evOprtnTag", Session(StrTmp + "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrTmp + "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try

    End Function

    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim StrRtnOMScript As String
            Dim Count As Integer

            ' Produces one FnTaskGroupsProp(...) client-script line per row that has a control ID.
            ' The enable, visible, read-only, row-hide and clear flags are lower-cased; for
            ' example, ENABLE "N" becomes 'n'.
            For Count = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim dRow As DataRow
                dRow = dsFlds.Tables("TBLOMTASK").Rows(Count)
                Dim StrCtrlId As String
                Dim StrEnable As String
                Dim StrVisible As String
                Dim StrReadOnly As String
                Dim StrRowHide As String
                Dim StrClearCtrls As String
                Dim StrFocusToCtrl As String
                StrCtrlId = ""
                StrCtrlId = Trim(FnChkDBNull(dRow("CTLID"), "String"))
                StrEnable = LCase(Trim(FnChkDBNull(dRow("ENABLE"), "String")))
                StrVisible = LCase(Trim(FnChkDBNull(dRow("VISIBLE"), "String")))
                StrReadOnly = LCase(Trim(FnChkDBNull(dRow("READONLY"), "String")))
                StrRowHide = LCase(Trim(FnChkDBNull(dRow("ROWHIDE"), "String")))
                StrClearCtrls = LCase(Trim(FnChkDBNull(dRow("CLEARCTL"), "String")))
                StrFocusToCtrl = Trim(FnChkDBNull(dRow("FOCUSTOCTRL"), "String"))

                ' Rows without CTLID are skipped completely, including their FOCUSTOCTRL value.
                If StrCtrlId <> "" Then
                    StrRtnOMScript = StrRtnOMScript & "FnTaskGroupsProp('" & StrCtrlId & "','" & StrEnable & "','" & StrVisible & "','" & StrReadOnly & "','" & StrRowHide & "','" & StrClearCtrls & "')" & vbCrLf
                    If StrFocusToCtrl <> "" Then
                        ' When several rows name a focus control, the last one wins.
                        ViewState("FocusToCtrl") = StrFocusToCtrl
                    End If
                End If
                dRow = Nothing
            Next
            ' With no rows the string is never assigned and Nothing is returned. The caller's <>
            ' "" test treats that the same as empty.
            Return StrRtnOMScript

        Catch
            Throw
        End Try
    End Function

    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrOMScript As String
            Dim blnIsStartupScriptRegistered As Boolean
            StrOMScript = FnOMTaskGroupsProp(dsFlds)
            If StrOMScript <> "" Then
                ' The script is stored in ViewState and registered on both paths. The flag tells
                ' ProcRegStartOMTask whether a startup script under the "OMTask" key already
                ' exists.
                blnIsStartupScriptRegistered = IsStartupScriptRegistered("OMTask")

                If Not blnIsStartupScriptRegistered Then
                    ViewState("OMTaskGroup") = StrOMScript
                    ProcRegStartOMTask(StrOMScript, False)
                Else
                    ViewState("OMTaskGroup") = StrOMScript
                    ProcRegStartOMTask(StrOMScript, True)
                End If
                ' ViewState keeps FocusToCtrl across postbacks, so a focus target set on an
                ' earlier request is applied again here.
                If ViewState("FocusToCtrl") <> vbNullString Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Looks up the DETAIL/Table row whose PageCtlName equals StrName and overwrites its first
    ''' PageCtlCaption in xmlDoc itself. ResValue is returned only when that write happens; an empty
    ''' ResValue, a missing row or a missing caption returns strCaptn unchanged.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim xmlNdList As XmlNodeList
        Dim xmlNd As XmlNode
        Dim strQry As String
        Dim blnSuccess As Boolean

        Try
            blnSuccess = False
            If ResValue <> vbNullString Then
                strQry = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlNd = xmlDoc.SelectSingleNode(strQry)
                If Not IsNothing(xmlNd) Then
                    xmlNdList = xmlNd.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNdList.Count > 0 Then
                        xmlNdList.Item(0).InnerText = ResValue
                        blnSuccess = True
                    End If
                End If
            End If

            If blnSuccess = True Then
                Return ResValue
            Else
                Return strCaptn
            End If

        Catch
            Throw
        End Try

    End Function

    Private Function FnAssgnSessValFrmOM()
        Try
            ' evOMSessionValue holds "key|value" pairs separated by commas. For example,
            ' "AgACCT|BOT,AgID|999" sets Session("AgACCT") to "BOT" and Session("AgID") to "999".
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim y, n As Integer
                Dim StrRows() As String
                Dim StrCols() As String
                StrRows = FnSplit(FnRtnColValue("evOMSessionValue"), ",") 'AgACCT|BOT,AgACCT|CSH
                n = StrRows.Length - 1

                For y = 0 To n Step 1
                    If StrRows(y) <> "" Then
                        ' The ReDim has no lasting effect, because the next line replaces the
                        ' array with the result of the split.
                        ReDim StrCols(2)
                        StrCols = FnSplit(StrRows(y), "|") 'AgID|999,
                        ' Entries with an empty key or no "|" are ignored. For "a|b|c" only "b" is
                        ' stored.
                        If StrCols(0) <> "" AndAlso StrCols.Length > 1 Then
                            Session(StrCols(0)) = StrCols(1)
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
            Return (Split(Value, Splitter))
        Catch
            Throw
        End Try
    End Function

    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            ' Refills the two lookup combos, each with its own list purpose. Any other control ID
            ' does nothing.
            Select Case CtlID
                Case "CBOLevTyp"
                    FnFillcombo(CBOLevTyp, "LevTyp")
                Case "CBOPayTyp"
                    FnFillcombo(CBOPayTyp, "NaturPay")

            End Select

        Catch
            Throw
        End Try
    End Function

    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            ' On a normal call, a pending dynamic-toolbar change is moved into ViewState and its
            ' hidden field is cleared. This happens only when the first "#" segment differs from
            ' the current action in ToolTxt.
            If IsFrmErrMsg = False Then
                Dim StrArr() As String
                Dim TmpVal As Boolean

                If HdnDynTlBrChange.Value <> "" Then
                    StrArr = Split(HdnDynTlBrChange.Value, "#")
                    TmpVal = (StrArr(0) <> ToolTxt.Value)
                    If TmpVal = True Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                ' After an error message, the parked change is put back into the hidden field, but
                ' only when its first segment matches ToolTxt. ViewState is then cleared so the
                ' change is restored once.
                If Not ViewState("DynTlBar") = "" Then
                    Dim StrDynToolBar() As String
                    StrDynToolBar = Split(ViewState("DynTlBar"), "#")
                    Dim TmpToolBar As Boolean

                    TmpToolBar = (StrDynToolBar(0) = ToolTxt.Value)
                    If TmpToolBar = True Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim StrSelText As String = "<Select>"
            Dim StrSltVal As String = ""
            Dim ds As DataSet
            Dim Count As Integer

            ' The request is timestamped before the entity state is serialised, so the list query
            ' carries the current time.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ds = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")

            ' The current selection is remembered before the items are cleared, so it can be
            ' selected again afterwards.
            If Not IsNothing(ctrlName.SelectedItem) Then
                StrSelText = ctrlName.SelectedItem.Text
                StrSltVal = ctrlName.SelectedItem.Value
            End If

            ctrlName.Items.Clear()
            ' The "<Select>" placeholder has value "". When nothing was selected before, the final
            ' lookup finds and selects this placeholder.
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If ds.Tables.Count > 0 Then
                Dim objTable As DataTable
                objTable = ds.Tables(0)

                If objTable.Rows.Count > 0 Then
                    For Count = 0 To objTable.Rows.Count - 1
                        ' With two or more columns, column 0 is the text and column 1 the value. A
                        ' single column supplies both.
                        If objTable.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(objTable.Rows(Count)(0), objTable.Rows(Count)(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(objTable.Rows(Count)(0), objTable.Rows(Count)(0)))
                        End If
                    Next
                End If
                objTable = Nothing
            End If
            ' The old value is selected again only if the new list still contains it. Otherwise
            ' the list keeps its default selection.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(StrSltVal, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(StrSltVal, "String")).Selected = True
        Catch
            Throw
        End Try

    End Function

    '** COMMON CODE PART END
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim strKeyWords() As String
            ' Fields 3, 5 and 6 fill the branch, employee and leave IDs, and field 4 is ignored.
            ' The loop stops at the last field, so a short string never indexes past the array.
            strKeyWords = Split(KeyWords, StrSeperator)
            Dim n, y As Integer
            n = strKeyWords.Length - 1

            For y = 3 To n Step 1
                Select y

                    Case 3
                        CType(TXTBranchID, TextBox).Text = strKeyWords(3).ToString
                    Case 5
                        CType(TXTEmpNo, TextBox).Text = strKeyWords(5).ToString
                    Case 6
                        CType(TXTLeaveID, TextBox).Text = strKeyWords(6).ToString


                End Select
            Next

            ' Field 2 is the action. For fields like {_, _, "C", "BR01", _, "E100", "L5"}, ToolTxt
            ' becomes "C" but the toolbar runs the "M" action. An empty action becomes "Z".
            If (strKeyWords.Length() > 2) Then
                Select Case strKeyWords(2)
                    Case "C" 'Copy
                        ToolTxt.Value = strKeyWords(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = strKeyWords(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' With fewer than three fields, ToolTxt is set to "Z" without calling
                ' FnToolbarActions.
                ToolTxt.Value = "Z"
            End If

        Catch
            Throw
        End Try

    End Function

    Public Function FnAsgnSessionVar()
        Try
            ' The temporary operation tag in ViewState takes priority over evOprtnTag. Only its
            ' first character is saved for the child page, with "G" saved as "N".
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
            ' A view screen always reopens as "V". Other screen types take back the action saved
            ' by FnAsgnSessionVar, push it into evOprtnTag and copy the page back into the
            ' dataset.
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

    Public Function FnSaveValues()
        Try

            ' Control values must reach the dataset before serialising, or the save would send
            ' stale data.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrDBVales() As String

            ' Element 1 of the result is XML that reloads ColnEntVar and dsFlds. Element 0 is
            ' returned to the caller. Post-save tasks run only after the returned values are
            ' loaded.
            StrDBVales = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrDBVales(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = StrDBVales(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnRetValues() As String
        Try

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrDBVales() As String
            ' The fetch methods below send identical requests. What they retrieve therefore
            ' depends on the operation tag and other state already set in the entity columns.
            StrDBVales = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrDBVales(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = StrDBVales(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrDBVales() As String
            ' Same fetch sequence as FnRetValues. Element 1 reloads the page data and element 0 is
            ' the result.
            StrDBVales = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrDBVales(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = StrDBVales(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrDBVales() As String
            ' Same fetch sequence. The history rows come back through element 1 into dsFlds.
            StrDBVales = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrDBVales(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = StrDBVales(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrDBVales() As String
            ' Same fetch sequence. The draft values are loaded before FnExecuteTask runs.
            StrDBVales = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrDBVales(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrDBVales(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnDeleteValues() As String
        Try

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrDBVales() As String
            ' The delete request carries the current keys and timestamp. The returned XML still
            ' reloads the page state before the tasks run.
            StrDBVales = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrDBVales(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = StrDBVales(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

End Class
