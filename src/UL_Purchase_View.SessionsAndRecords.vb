#Region "Imports"
Imports System.Xml
Imports Microsoft.VisualBasic
Imports TTDateWeb
Imports WELNONOFRW.FRW
Imports System.Web.UI
Imports System.Net.HttpWebRequest
Imports System.Web
Imports System.Web.UI.WebControls
Imports WELNONO.OM_CustInfo
Imports DAL_CustInfo
Imports VB = Microsoft.VisualBasic
#End Region

Partial Public Class UL_Purchase_View
    Inherits System.Web.UI.Page
#Region "Page Specific Declarations"

#End Region

#Region "Page specific Events and Procedures/Functions"
    'This function stores the Query String received into Hidden Variable which is separated by Pipe "|".
    Private Function FnInitScrSessions()
        Try
            Dim StrOldPageQryStrVal As String
            ' Keep the previous hidden value before it is overwritten; on a postback the query
            ' string may be empty, and each part then falls back to the same position in this
            ' earlier value.
            StrOldPageQryStrVal = HdnPageQryStrVal.Value
            'Here the Parameters of page are stored in hidden filed page. This is page independent.
            If Request.QueryString("MID") <> "" Then  'store application mid coming in query string
                HdnPageQryStrVal.Value = Request.QueryString("MID") + "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrOldPageQryStrVal, 1) + "|"
            End If
            If Request.QueryString("SCR") <> "" Then ' store screen id coming in query string
                HdnPageQryStrVal.Value += Request.QueryString("SCR") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrOldPageQryStrVal, 2) + "|"
            End If
            'Get  and store the Page Type(Single/MultiPart) from Query String
            If Request.QueryString("MPT") <> "" Then ' store page type (multi-part /single page) coming in query string
                HdnPageQryStrVal.Value += Request.QueryString("MPT") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrOldPageQryStrVal, 3) + "|"
            End If
            'Get  and store the Account Number from the  Query String
            If Request.QueryString("ACR") <> "" Then ' store Account Number coming in query string
                ' The account part is the fourth and last, so no trailing pipe is added; the
                ' finished value reads "MID|SCR|MPT|ACR".
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrOldPageQryStrVal, 4)
            End If
            ' HdnStrTag changes only when the fourth part is non-empty; otherwise it keeps its
            ' earlier value.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then ' store record tag based upon query string
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function

    'Helper function for the Check Boxes; It checks if the ticked member is true then returns Y else Returns N 
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            ' Ctrl is late bound, so any object passed in must expose a Checked member.
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch
            Throw
        End Try
    End Function
    'Helper function for the check box; It sets the CheckBox member set to True if the Supplied Value is True 
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            ' Only an exact upper-case "Y" ticks the control; "y" or any other value clears it.
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try
    End Function
    'This function converts the null values returned by the Database into an empty string("")
    Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            ' Only these type names are mapped. For them, DBNull becomes "" or 0, and 0 is
            ' returned as "0".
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
            ' CRLF pairs are removed first, then any lone CR or LF, and the result is trimmed. For
            ' example, " ab" & vbCrLf & "cd " becomes "abcd".
            strValue = Replace(CStr(strValue), vbCrLf, "")
            strValue = Replace(CStr(strValue), vbCr, "")
            strValue = Replace(CStr(strValue), vbLf, "")
            Return Trim(CType(strValue, String))
        Catch
            Throw
        End Try
    End Function
    'This Procedure is used to Fetch the Value from the Query string and determines whether the page is called as a child page or not
    Private Function FnVerifyChildPage()
        Try
            ' A CHILD value other than "YES" or "NO" leaves IsChildPage as it already was. It is
            ' then stored in ViewState so later postbacks can read it.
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
    'If a page is called as a child page then this procedure checks the session and query string for the value of the tag and the calling page.
    Private Function FnGetItAction()
        Try
            Dim ScrId As String
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' Both session keys are prefixed with the screen id (part 2 of the hidden value), so
            ' linked screens do not read each other's entries. Both must be present before the tag
            ' and key fields are restored.
            If Not Session(ScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(ScrId & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", CStr(Session(ScrId & "PrntTlBarAXN")), False)
                    ProcRetKeyFldValFrmSes(CStr(Session(ScrId & "CALLED")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    'This Function returns the comma separated OMTaskGroup Field Property based upon the Operational Tag received in the form of strOprnTag
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim iColCnt As Integer
            Dim iTasksCnt As Integer
            Dim StrCtlId As String
            Dim StrEnable As String
            Dim StrVisible As String
            Dim StrReadOnly As String
            Dim StrRowHide As String
            Dim StrClearCtl As String
            Dim strFocusRtn As String
            Dim strTasks As String
            Dim drFld As DataRow

            'Fetching the Screen Pre-Requisites {OMTask}
            For iTasksCnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                drFld = dsFlds.Tables("TBLOMTASK").Rows(iTasksCnt)
                StrCtlId = ""
                StrCtlId = Trim(CStr(FnChkDBNull(drFld("CTLID"), "String")))
                StrEnable = LCase(Trim(CStr(FnChkDBNull(drFld("ENABLE"), "String"))))
                StrVisible = LCase(Trim(CStr(FnChkDBNull(drFld("VISIBLE"), "String"))))
                StrReadOnly = LCase(Trim(CStr(FnChkDBNull(drFld("READONLY"), "String"))))
                StrRowHide = LCase(Trim(CStr(FnChkDBNull(drFld("ROWHIDE"), "String"))))
                StrClearCtl = LCase(Trim(CStr(FnChkDBNull(drFld("CLEARCTL"), "String"))))
                strFocusRtn = Trim(CStr(FnChkDBNull(drFld("FOCUSTOCTRL"), "String")))
                'Building the Task Groups Property in the form of comma separated values 
                If StrCtlId <> "" Then
                    ' One client call per row, separated by CRLF. The flag values are lower-cased,
                    ' but the control id keeps its case.
                    strTasks &= "FnTaskGroupsProp('" & StrCtlId & "','" & StrEnable & "','" & StrVisible & "','" & StrReadOnly & "','" & StrRowHide & "','" & StrClearCtl & "')" & VB.ControlChars.CrLf
                    ' A FOCUSTOCTRL is taken only from rows that have a control id, and when
                    ' several rows set one, the last row wins.
                    If strFocusRtn <> "" Then
                        ViewState("FocusToCtrl") = strFocusRtn
                    End If
                End If
                drFld = Nothing
            Next iTasksCnt
            Return strTasks
        Catch
            Throw
        End Try
    End Function
    'This Function Builds the Client Script to be sent Back to the Browser for the OMTaskGroup Execution
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrOMTasks As String
            StrOMTasks = FnOMTaskGroupsProp(dsFlds)
            If StrOMTasks <> "" Then
                ' ViewState keeps the script in both branches; the flag tells ProcRegStartOMTask
                ' whether an "OMTask" startup script is already registered.
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = StrOMTasks
                    ProcRegStartOMTask(StrOMTasks, False)
                Else
                    ViewState("OMTaskGroup") = StrOMTasks
                    ProcRegStartOMTask(StrOMTasks, True)
                End If
                ' FocusToCtrl lives in ViewState, so a value kept from an earlier request still
                ' sets focus when this dataset gives none.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If

        Catch
            Throw
        End Try
    End Function
    'This function assigns the caption to the enabled language otherwise it makes the captions in English
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim xNdLst As XmlNodeList
        Dim xNd As XmlNode
        Dim xPathStr As String
        Dim BlnAsgn As Boolean
        Try
            BlnAsgn = False
            ' VB treats Nothing and "" as equal here, so an empty resource value also falls back
            ' to the English caption.
            If ResValue <> Nothing Then
                ' StrName is placed inside a single-quoted XPath literal, so it must not contain
                ' an apostrophe.
                xPathStr = CStr("DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName")
                xNd = xmlDoc.SelectSingleNode(xPathStr)
                If Not IsNothing(xNd) Then
                    xNdLst = xNd.ParentNode.SelectNodes("PageCtlCaption")
                    If xNdLst.Count > 0 Then
                        ' This writes the translated caption into the caller's document as well as
                        ' returning it.
                        xNdLst.Item(0).InnerText = ResValue
                        BlnAsgn = True
                    End If
                End If
            End If
            If BlnAsgn Then
                Return ResValue   'Assigning the Language Specific Caption
            Else
                Return strCaptn       'Assigning the Native (English) Caption
            End If
        Catch
            Throw
        End Try
    End Function
    'This function Assigns the Session Values taken from the OMSession Value Property
    Private Function FnAssgnSessValFrmOM()
        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim IntSessionCnt As Integer
                Dim AryOMSession() As String
                ' Expected form "key|value,key|value". For example, "A|1,B|2" sets Session("A") =
                ' "1" and Session("B") = "2".
                AryOMSession = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For IntSessionCnt = 0 To AryOMSession.Length - 1
                    If AryOMSession(IntSessionCnt) <> "" Then
                        Dim AryTmpSession(2) As String
                        ' Split replaces the declared array. An entry without a "|" is skipped,
                        ' and any text after a second "|" is dropped.
                        AryTmpSession = FnSplit(AryOMSession(IntSessionCnt), "|")
                        If AryTmpSession(0) <> "" AndAlso AryTmpSession.Length > 1 Then
                            Session(CStr(AryTmpSession(0))) = CStr(AryTmpSession(1))
                        End If
                    End If
                Next IntSessionCnt
            End If
        Catch
            Throw
        End Try
    End Function
    'This function uses the .net split function for spliting the  string based on the specifid spliting character .
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(CType(Value, String), Splitter)
        Catch
            Throw
        End Try
    End Function
    'This function is useful In page reloading In case of few tasks
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            ' Only the asset-type list is refilled on reload; any other control id does nothing.
            Select Case (CtlID)
                Case "CBOAssetType"
                    FnFillcombo(CBOAssetType, "ASSET") 'ddl name and lookup value
            End Select
        Catch
            Throw
        End Try
    End Function
    'This function is useful For changing the status of the ToolBar
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If Not IsFrmErrMsg Then
                If Me.HDNDynTlBrChange.Value <> "" Then
                    Dim StrTmp() As String
                    ' The hidden value has the form "action#...". Only the part before the first
                    ' "#" is compared with the current toolbar action.
                    StrTmp = Split(Me.HDNDynTlBrChange.Value, "#")
                    ' On a normal pass, a pending change for a different action is moved into
                    ' ViewState and the hidden field is cleared.
                    If StrTmp(0) <> Me.ToolTxt.Value Then
                        Me.ViewState("DynTlBar") = Me.HDNDynTlBrChange.Value
                        Me.HDNDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If Me.ViewState("DynTlBar") <> "" Then
                    Dim StrTmp() As String
                    StrTmp = Split(Me.ViewState("DynTlBar"), "#")
                    ' After an error message, the pending change is put back only if it was made
                    ' for the action now on the toolbar.
                    If StrTmp(0) = Me.ToolTxt.Value Then
                        Me.HDNDynTlBrChange.Value = Me.ViewState("DynTlBar")
                        Me.ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    'This function is useful In filling the ComboBox Controls On the Screen
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim strdatatextfld As String
            Dim strdatavaluefld As String
            Dim dsLookUp As DataSet
            Dim i As Integer
            Dim strComboSelected As String
            Dim strValueSelected As String
            strComboSelected = "<Select>"
            strValueSelected = ""
            'Call to fill the appropriate details into the event collection variable used in creating the data.
            Me.FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            dsLookUp = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            'Make call to function that builds the XML String. This function is used in the VB file and contains the details for the fields on the screen which needs  to be filled in to a list.
            If Not IsNothing(ctrlName.SelectedItem) Then ' Preserving the Combo Value
                strComboSelected = ctrlName.SelectedItem.Text
                strValueSelected = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsLookUp.Tables.Count > 0 Then
                'PopUp the combo on the screen.
                Dim objTbl As DataTable = dsLookUp.Tables(0)
                If objTbl.Rows.Count > 0 Then
                    For i = 0 To objTbl.Rows.Count - 1
                        ' With two or more columns, column 0 is the shown text and column 1 the
                        ' value. With one column, the text is also used as the value.
                        If objTbl.Columns.Count > 1 Then   'For combo where diff data value fields were required. In case of Providing data fields, primary field needs to be First field in the strored proc and value field needs to be Second field.
                            ctrlName.Items.Add(New ListItem(CType(objTbl.Rows(i)(0), String), CType(objTbl.Rows(i)(1), String))) ' As date field values coming in xml are formatted so the values other then date are only taken
                        Else
                            ctrlName.Items.Add(New ListItem(CType(objTbl.Rows(i)(0), String), CType(objTbl.Rows(i)(0), String))) ' As date field values coming in xml are formatted so the values other then date are only taken
                        End If
                    Next i
                End If
                objTbl = Nothing
            End If
            ' With no earlier selection the saved value is "", so the "<Select>" placeholder added
            ' above is the item selected again.
            If Not IsNothing(ctrlName.Items.FindByValue(CType(FnChkDBNull(strValueSelected, "String"), String))) Then ctrlName.Items.FindByValue(CType(FnChkDBNull(strValueSelected, "String"), String)).Selected = True ' Assign back the Selected Value
        Catch
            Throw
        End Try
    End Function
    'This Procesure Collects The KeyFields Value From the Session At the LoadTime In Case Of Returning Back and retuns nothing
    Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim i As Integer
            Dim StrOprnTag As String
            Dim AryKeyFldVals() As String
            AryKeyFldVals = Split(KeyWords, StrSeperator)
            ' Parts from index 3 on map to branch, product and account in that order; any parts
            ' after index 5 are ignored.
            For i = 3 To AryKeyFldVals.Length - 1
                Select Case i
                    Case 3
                        CType(TXTBrID, TTtext.FRW.TTtext).Text = AryKeyFldVals(3).ToString    'change the control according to page
                    Case 4
                        CType(TXTPrdID, TTtext.FRW.TTtext).Text = AryKeyFldVals(4).ToString    'change the control according to page
                    Case 5
                        CType(TXTAccountID, TTtext.FRW.TTtext).Text = AryKeyFldVals(5).ToString   'change the control according to page
                End Select
            Next

            'This Portion Sets the Tool bar Status According to the Passed Key Values
            If AryKeyFldVals.Length > 2 Then ' Key Values needs to set
                StrOprnTag = AryKeyFldVals(2)
                ' The operation tag is index 2. "C" shows "C" on the toolbar but applies the "M"
                ' toolbar actions, and an empty tag is treated as enquiry "Z".
                Select Case StrOprnTag
                    Case "C" '"Confirm-Auth || EOD"
                        ToolTxt.Value = AryKeyFldVals(2)
                        FnToolbarActions("M", True)
                    Case "" 'Enquiry
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = AryKeyFldVals(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else  'Remain at Same Status
                ' With fewer than three parts, the toolbar shows "Z" but FnToolbarActions is not called.
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function
    'This function Assigns the Page Action from the Page ToolBar to the Session
    Function FnAsgnSessionVar()
        Try
            If Me.ViewState("OprtnTagTemp") <> Nothing Then
                ' The pending tag in OprtnTagTemp takes precedence over the collection's tag. Only
                ' its first character is kept, and "G" is passed to the parent page as "N".
                If Left(CType(Me.ViewState("OprtnTagTemp"), String), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(CType(Me.ViewState("OprtnTagTemp"), String), 1)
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
    'This function Returns the Page Action from the Session To the Page ToolBar 
    Function FnRetSessionVar()
        Try
            ' View screens always show "V"; other screens take the parent page's action. The tag
            ' is then pushed into the collection and the dataset.
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = CStr(Session("ParentPgAction"))
            End If
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch
            Throw
        End Try
    End Function
    'This Procedure uses the Server Control objOMan to call the Procedure to save the row based on the key values which are provided.
    Public Function FnSaveValues()
        Try
            Dim strRtn() As String
            ' The control values are copied into the dataset before the XML request is built, or
            ' the server would receive stale values.
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            ' Element 0 of the server reply is returned to the caller. Element 1 is XML that is
            ' read back into ColnEntVar and dsFlds before the tasks run.
            strRtn = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strRtn(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    'This Procedure uses the Server Control objOman to call the Procedure to retreieve the row based on the key values which are provided.
    Public Function FnRetValues() As String
        Try
            Dim strRtn() As String
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            ' The fetch, unauthorised, history and draft methods make the same call. Which record
            ' comes back depends on the values already set in the field collection, such as
            ' evOprtnTag.
            strRtn = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strRtn(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    'This Procedure uses the Server Control objOman to call the Procedure to retreieve the row based on the key values which are provided.
    Public Function FnGetUnauthorised() As String
        Try
            Dim strRtn() As String
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            strRtn = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = strRtn(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    'This Function checks for history of the record. It is called from the confirm blocks after unsuccessful confirmation. If any history is found then the dbextender returns messge to cDBBizMstSvr.vb which gets displayed
    Public Function FnGetHistoryValues() As String
        Try
            Dim strRtn() As String
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            strRtn = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = strRtn(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    'This Function retireves the Account Draft Xml file created at the time of New Account/Account Modification  when user has not completed the account creation/modification process
    Public Function FnGetDraftValues() As String
        Try
            Dim strRtn() As String
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            strRtn = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = strRtn(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
    'This function uses the servr control objOMan to call the procedure to delete the row
    Public Function FnDeleteValues() As String
        Try
            Dim strRtn() As String
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            ' As with save and fetch, the reply's XML is loaded back into the fields before
            ' FnExecuteTask runs.
            strRtn = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRtn(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = strRtn(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
