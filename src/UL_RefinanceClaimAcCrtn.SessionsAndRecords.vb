' Code-behind helpers for a page that loads, saves and deletes an account record through an
' order-management object and steers the page from task and toolbar settings. Each data method
' copies the form into the dataset with FnAssignToDataset, stamps evDateTime, builds request XML
' from ColnEntVar and dsFlds, sends it to objOMan, merges element 1 of the reply back into the
' same collections, returns element 0 and then runs FnExecuteTask(False). Page state passes
' through ViewState keys (IsChildPage, OMTaskGroup, FocusToCtrl, DynTlBar) and Session keys, some
' prefixed with a screen id. Every Catch rethrows the exception unchanged, so failures reach the
' caller.
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.Page
Imports System.Web.UI.HtmlControls
Imports System.Web.Security
Imports System.Xml
Imports System.Data
Imports System.Drawing
Imports System.Web.Services


Imports WELNONOFRW.FRW.TTUtility
Imports WELNONOFRW.FRW.TTSharedCalc
Imports WELNONOFRW.FRW.ApplicationResource
Imports WELNONOFRW.FRW.TripleDes
Imports WELNONOFRW.FRW.TTDeveloper

Partial Public Class UL_RefinanceClaimAcCrtn
    Inherits System.Web.UI.Page



#Region "Class Level Object Declaration"


#If False Then 'declared with their values in UL_RefinanceClaimAcCrtn.aspx.vb
    Private objTdll As StrManip
    Private StrErrMsg As String
    Private blnAllowOverride As Boolean
    Private StrDetXmlSchema As String
    Private dsFlds As DataSet
    Private objXmlMsg As WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Private objOMan As OM_CustInfo.OM_RefinanceAcCrtn
#End If

#End Region

#Region " Page Controls "

#If False Then 'declared with their values in UL_RefinanceClaimAcCrtn.aspx.vb
    Protected WithEvents CBOIntFreq As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOIntPay As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOIntCalc As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOIntmode As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOPrinrepay As Global.System.Web.UI.WebControls.DropDownList
#End If

#End Region

#Region " Web Form Designer Generated Code "

#End Region

    ''' <summary>
    ''' Turns a check control into the "Y" or "N" flag. Ctrl is typed Object, so Checked is resolved
    ''' late, and a control without that property fails at run time and the error is rethrown.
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
    ''' Normalises a field value to a trimmed string. StrType is trimmed and compared without regard
    ''' to case, so " string " counts as String. DBNull becomes "" for String and 0 for the four
    ''' numeric names, and other type names leave the value as it is.
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            ' CR LF pairs go first and lone CR and LF characters after them, so every line break
            ' is removed. For example " a" & vbCrLf & "b" & vbLf & " " becomes "ab" once the final
            ' Trim runs.
            strValue = Replace(CStr(strValue), vbCrLf, "")
            strValue = Replace(CStr(strValue), Chr(13), "")
            strValue = Replace(CStr(strValue), Chr(10), "")
            FnChkDBNull = Trim(CStr((strValue)))
        Catch
            Throw
        End Try
    End Function
#Region " Verify Modal Pop Return "
    ''' <summary>
    ''' Reads the CHILD query-string flag. A missing flag clears IsChildPage, "YES" and "NO" set it,
    ''' and any other value keeps the current setting. The result is stored in ViewState so that
    ''' later postbacks can read it.
    ''' </summary>
    Private Function FnVerifyChildPage()
        Try
            ' Don't allow another popup till the present popup operation is complete.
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
#End Region 'Verify Modal Pop Return 

#Region " Get Action From Toolbar "

    ''' <summary>
    ''' The screen id is field 2 of the hidden page query value, and both Session keys below are
    ''' prefixed with it. Nothing happens unless both the toolbar action and the CALLED string exist
    ''' for that screen.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim strScrId As String
            'Bug 60499 - Child Parent IFrame Issue
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(strScrId + "PrntTlBarAXN")) Is Nothing Then
                ' This block is called when page is called from child Tool Bar.
                If Not Session(strScrId + "CALLED") Is Nothing Then
                    ' The operation tag is set before the key fields are read back, because
                    ' ProcRetKeyFldValFrmSes can run a toolbar action.
                    FnChangeColValues("evOprtnTag", Session(strScrId + "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(strScrId + "CALLED"))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

#End Region 'Get Action From Toolbar

#Region " Stub Code for Transaction ETasks "

#End Region 'Stubs for Transaction Tasks


#Region " Fn Group Task Based On Properties "

    'Call each of the Task functions for group task based on a task property value
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim StrTskFuncNm, StrCtlNm, StrClrCtl, StrCtlRowHide As String
            Dim StrCtlVisible, StrCtlReadOnly, strFoucusToCtrl, strEnable As String
            Dim intLoopCntr As Integer
            Dim drFlds As DataRow
            ' Each TBLOMTASK row with a non-empty CTLID adds one script line. The flag columns are
            ' lowercased but the control id is not, so a row with CTLID TXTRefiID and ENABLE "N"
            ' gives FnTaskGroupsProp('TXTRefiID','n','','','',''). Rows with an empty CTLID are
            ' skipped, including their focus target.
            For intLoopCntr = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                drFlds = dsFlds.Tables("TBLOMTASK").Rows(intLoopCntr)
                StrCtlNm = ""
                StrCtlNm = Trim(FnChkDBNull(drFlds("CTLID"), "String"))
                strEnable = LCase(Trim(FnChkDBNull(drFlds("ENABLE"), "String")))
                StrCtlVisible = LCase(Trim(FnChkDBNull(drFlds("VISIBLE"), "String")))
                StrCtlReadOnly = LCase(Trim(FnChkDBNull(drFlds("READONLY"), "String")))
                StrCtlRowHide = LCase(Trim(FnChkDBNull(drFlds("ROWHIDE"), "String")))

                StrClrCtl = LCase(Trim(FnChkDBNull(drFlds("CLEARCTL"), "String")))
                strFoucusToCtrl = Trim(FnChkDBNull(drFlds("FOCUSTOCTRL"), "String"))

                If StrCtlNm <> "" Then
                    ' The script call passes the columns in the order ENABLE, VISIBLE, READONLY,
                    ' ROWHIDE, CLEARCTL. Keep this order in step with the parameters of
                    ' FnTaskGroupsProp.
                    StrTskFuncNm = StrTskFuncNm & "FnTaskGroupsProp('" & StrCtlNm & "','" & strEnable & "','" & StrCtlVisible & "','" & StrCtlReadOnly & "','" & StrCtlRowHide & "','" & StrClrCtl & "')" & vbCrLf
                    ' When several rows name a focus control, each one overwrites
                    ' ViewState("FocusToCtrl"), so the last such row is kept.
                    If strFoucusToCtrl <> "" Then
                        ViewState("FocusToCtrl") = strFoucusToCtrl
                        SetFocus(strFoucusToCtrl)
                    End If
                End If
            Next
            ' With no usable rows the accumulator is never assigned and Nothing is returned. The
            ' caller's <> "" test treats that as empty.
            FnOMTaskGroupsProp = StrTskFuncNm
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " Control Based Tasks For OMLogic "

    'This Function Calls the task id functions for an event and their relavent controls
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strTskGrp As String
            ' An empty script registers nothing and leaves the earlier ViewState("OMTaskGroup") in
            ' place. Otherwise the script is saved for later postbacks, and ProcRegStartOMTask is
            ' told whether an "OMTask" startup script is already registered.
            strTskGrp = FnOMTaskGroupsProp(dsFlds)
            If strTskGrp <> "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = strTskGrp
                    ProcRegStartOMTask(strTskGrp, False)
                Else
                    ViewState("OMTaskGroup") = strTskGrp
                    ProcRegStartOMTask(strTskGrp, True)
                End If
            End If
        Catch
            Throw
        End Try
    End Function

#End Region




#Region " Assign captions through xml "

    ''' <summary>
    ''' Edits xmlDoc in place. The first DETAIL/Table whose PageCtlName equals StrName gets the text
    ''' of its first PageCtlCaption replaced by ResValue. ResValue is returned only when that write
    ''' happened, and strCaptn is returned otherwise.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String,
                        ByVal ResValue As String) As String
        Try
            Dim blnFlg As Boolean = False
            Dim XNodes As XmlNodeList
            Dim childNode As XmlNode
            Dim StrPath As String
            ' In a Visual Basic string comparison Nothing equals "", so an empty ResValue is
            ' skipped here and the old caption comes back.
            If Not ResValue = Nothing Then
                StrPath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"

                childNode = xmlDoc.SelectSingleNode(StrPath)
                If Not IsNothing(childNode) Then
                    XNodes = childNode.ParentNode.SelectNodes("PageCtlCaption")
                    If XNodes.Count > 0 Then
                        XNodes.Item(0).InnerText = ResValue
                        blnFlg = True
                    End If
                End If
            End If
            If blnFlg = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function

#End Region 'Assign captions through xml

#Region " Assign business object session variables from OM "

    Private Function FnAssgnSessValFrmOM()
        Try
            Dim strvalue() As String
            Dim strFinalValue() As String
            Dim intCnt As Integer
            ' evOMSessionValue holds comma-separated key|value pairs. "A|1,B|2" sets
            ' Session("A")="1" and Session("B")="2". Empty entries from stray commas are skipped.
            If FnRtnColValue("evOMSessionValue") <> "" Then
                strvalue = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For intCnt = 0 To strvalue.Length - 1
                    If strvalue(intCnt) <> "" Then
                        ReDim strFinalValue(2)
                        strFinalValue = FnSplit(strvalue(intCnt), "|")
                        ' An entry without "|" gives a one-element array and is skipped. Parts
                        ' after a second "|" are ignored, so "C|3|4" stores "3".
                        If strFinalValue(0) <> "" AndAlso strFinalValue.Length > 1 Then
                            Session(strFinalValue(0)) = strFinalValue(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " Split Values From String "

    ''' <summary>
    ''' Thin wrapper over Visual Basic Split. Text that lacks the splitter comes back as a
    ''' single-element array holding the whole text.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            FnSplit = Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Control Specific Tasks "

    'Used for tasks that are specific to the event.
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            ' The match is case-sensitive on the control id. The five interest and repayment
            ' combos are refilled with purpose "IntMode", CBOClaimBased with "Com", and any other
            ' id does nothing.
            Select Case CtlID
                Case "CBOIntFreq"
                    FnFillcombo(CBOIntFreq, "IntMode")
                Case "CBOIntPay"
                    FnFillcombo(CBOIntPay, "IntMode")
                Case "CBOIntCalc"
                    FnFillcombo(CBOIntCalc, "IntMode")
                Case "CBOIntmode"
                    FnFillcombo(CBOIntmode, "IntMode")
                Case "CBOPrinrepay"
                    FnFillcombo(CBOPrinrepay, "IntMode")
                Case "CBOClaimBased"
                    FnFillcombo(CBOClaimBased, "Com")
            End Select
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " Chk Rec Modify Status "

    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            ' HdnDynTlBrChange holds a "#"-separated string, and its first field is compared with
            ' ToolTxt. On a normal call a value for a different toolbar action is moved into
            ' ViewState and the hidden field is cleared. On the error path it is restored once
            ' ToolTxt matches again.
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    Dim DynTlBar() As String = Split(HdnDynTlBrChange.Value, "#")
                    If DynTlBar(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim DynTlBar() As String = Split(ViewState("DynTlBar"), "#")
                    ' For example, "M#x" is moved aside while ToolTxt is "Z". A later error call
                    ' with ToolTxt "M" puts "M#x" back and empties the ViewState entry.
                    If DynTlBar(0) = ToolTxt.Value Then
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

#Region "Logic block"

#End Region

#Region "Populate Comboboxes"

    'div combo box
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim dsResult As DataSet
            Dim strText As String = "<Select>"
            Dim strValue As String = ""
            Dim intRowCntr As Integer
            ' The request XML carries a fresh timestamp and the current dsFlds, and
            ' FnRtnListItem's reply is turned into a dataset.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsResult = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If Not IsNothing(ctrlName.SelectedItem) Then
                strText = ctrlName.SelectedItem.Text
                strValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ' The "<Select>" entry with value "" is always first. With no table or no rows it is
            ' the only item left.
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsResult.Tables.Count > 0 Then
                With dsResult.Tables(0)
                    If .Rows.Count > 0 Then
                        For intRowCntr = 0 To .Rows.Count - 1
                            ' With two or more columns, column 0 is the shown text and column 1
                            ' the value. A single column supplies both.
                            If .Columns.Count > 1 Then
                                ctrlName.Items.Add(New ListItem(.Rows(intRowCntr)(0), .Rows(intRowCntr)(1)))
                            Else
                                ctrlName.Items.Add(New ListItem(.Rows(intRowCntr)(0), .Rows(intRowCntr)(0)))
                            End If
                        Next
                    End If
                End With
            End If

            ' The earlier selection is restored when it still exists in the refreshed list. FindByValue
            ' returns Nothing for a missing value, and nothing is selected again. With nothing selected
            ' before, the value is "" and matches the blank entry.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(strValue, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(strValue, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Menu Specific Functions"
    'div ProcRetKeyFldValFrmSes
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim strSessionValues() As String
            ' Fields 4 and 5 of the separator-joined string fill the refinance id and account
            ' number boxes before any toolbar action runs. Field 3 is read but unused, and fields
            ' past 5 are ignored. With fields "a","b","M","x","R1","A9", TXTRefiID gets R1,
            ' TXTRefiAcNum gets A9, and FnToolbarActions("M", True) runs.
            strSessionValues = Split(KeyWords, StrSeperator)
            For intCount As Integer = 3 To strSessionValues.Length - 1
                Select Case intCount
                    Case 3
                    Case 4 : CType(TXTRefiID, TextBox).Text = strSessionValues(4).ToString
                    Case 5 : CType(TXTRefiAcNum, TextBox).Text = strSessionValues(5).ToString

                End Select
            Next
            If strSessionValues.Length > 2 Then
                ' Field 2 is the toolbar action. "C" keeps "C" in ToolTxt but runs the toolbar as
                ' "M", and an empty action becomes "Z". A string with fewer than two separators also sets "Z"
                ' but runs no toolbar action.
                Select Case strSessionValues(2)
                    Case "C" : ToolTxt.Value = strSessionValues(2)
                        FnToolbarActions("M", True)
                    Case "" : ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else : ToolTxt.Value = strSessionValues(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If

        Catch
            Throw
        End Try
    End Function


#End Region

#Region " Assign and Retrive Variable "

    Public Function FnAsgnSessionVar()
        Try
            ' Only the first character of the operation tag is kept, and it is taken from
            ' ViewState("OprtnTagTemp") when that is set, else from evOprtnTag. A "G" action is
            ' stored as "N", so "GX" gives "N" and "MA" gives "M".
            If Me.ViewState("OprtnTagTemp") <> Nothing Then
                If Left(Me.ViewState("OprtnTagTemp"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(Me.ViewState("OprtnTagTemp"), 1)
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
            ' Reverses FnAsgnSessionVar. The saved action is put back into ToolTxt and evOprtnTag,
            ' and the dataset is then refreshed from the form.
            ToolTxt.Value = Session("ParentPgAction")
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " Save Account"
    Public Function FnSaveValues()
        Try
            ' The form goes into the dataset before the timestamp and the XML are built, so the
            ' request carries the current field values.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strOMReqXml As String
            strOMReqXml = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            Dim strMyInfo() As String = objOMan.FnSetToDB(strOMReqXml, blnAllowOverride)
            ' The reply is merged into ColnEntVar and dsFlds before the task logic runs, and
            ' element 0 of the reply becomes the function result.
            objXmlMsg.FuncGetXMLString(strMyInfo(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strMyInfo(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Return Account"
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strOMReqXml As String
            strOMReqXml = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            Dim strMyInfo() As String
            ' Same round trip as the save, but sent through FnFetchFrmDB.
            strMyInfo = objOMan.FnFetchFrmDB(strOMReqXml, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strMyInfo(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strMyInfo(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function


#End Region

#Region " Unautorised Account"
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strOMReqXml As String
            strOMReqXml = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            Dim strMyInfo() As String
            ' Uses the same FnFetchFrmDB call as FnRetValues. Only the request built from the
            ' current dataset and tags differs between the two.
            strMyInfo = objOMan.FnFetchFrmDB(strOMReqXml, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strMyInfo(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = strMyInfo(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Account History"
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strOMReqXml As String
            strOMReqXml = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            Dim strMyInfo() As String
            ' Again FnFetchFrmDB with the same steps. What comes back depends only on the request
            ' fields built above.
            strMyInfo = objOMan.FnFetchFrmDB(strOMReqXml, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strMyInfo(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = strMyInfo(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Get draft values"
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strOMReqXml As String
            Dim strMyInfo() As String
            strOMReqXml = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            ' Same fetch path as the other readers. The reply is merged into the page state before
            ' FnExecuteTask runs.
            strMyInfo = objOMan.FnFetchFrmDB(strOMReqXml, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strMyInfo(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = strMyInfo(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region


#Region " Delete Account "
    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strOMReqXml As String
            Dim strMyInfo() As String
            strOMReqXml = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            ' The delete request goes through FnDeleteFrmDB. Its reply is still merged back and
            ' the task logic still runs afterward, as on the save path.
            strMyInfo = objOMan.FnDeleteFrmDB(strOMReqXml, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strMyInfo(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = strMyInfo(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region


End Class
