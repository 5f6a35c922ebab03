Imports System.Resources.ResourceManager
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports System.Data.SqlClient
Imports System
Imports System.Xml
Imports Microsoft.VisualBasic

Partial Public Class UL_DSAgentCreation_Add
    Inherits System.Web.UI.Page

    ''NOTES 0- Holds the Form Level Properties and Control Level Msg No
    ''      1 - Holds Collection for Chanage no W (Success/Failure Msg) and Errors no E

    Private Function FnInitScrSessions()
        Try
            Dim TmpHdnMIDSCRVal As String
            ' The previous hidden value is captured before the first assignment overwrites it,
            ' because every fallback below reads from this copy.
            TmpHdnMIDSCRVal = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                ' This builds "MID|SCR|MPT|ACR", with no trailing separator after ACR. For
                ' example, MID=M1, SCR=S2, MPT=P3 and ACR=A4 give "M1|S2|P3|A4". A missing query
                ' key keeps the value held at the same position before.
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(TmpHdnMIDSCRVal, 1) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(TmpHdnMIDSCRVal, 2) & "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(TmpHdnMIDSCRVal, 3) & "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(TmpHdnMIDSCRVal, 4)
            End If
            ' HdnStrTag changes only when the fourth position has a value. Otherwise it keeps what
            ' it held before.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnRtnBlnValue(ByVal Ctrl) As String
        Try
            ' Ctrl is late-bound, so any object with a Checked property works. Checked returns
            ' "Y", unchecked returns "N".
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
            ' Only an exact "Y" checks the box. Any other value, including "y" or "", clears it.
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            'First Generate Default Values  in case of Null Recieved
            Select Case UCase(Trim(StrType))
                ' DBNull becomes "" for String and 0 for the numeric types listed. The result then
                ' has CR and LF removed and is trimmed, so a DBNull Int32 returns "0" and " a" &
                ' vbCrLf & "b " returns "ab".
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            ''Start Carriage Return And New Validations
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function

    Private Function FnVerifyChildPage()
        Try
            ''First Veify Whether the Child Page Value Exists in Query String. if Does not exist: Parent Page Would be Loaded
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            Else
                ''Verify if the Child value is yes then set the value to YES & Pass on to other pages
                If Request.QueryString("CHILD") = "YES" Then
                    IsChildPage = True
                ElseIf Request.QueryString("CHILD") = "NO" Then
                    'Parent Page. Is Chile page False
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
            Dim ScrId As String
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' Both session keys are prefixed with the SCR value from position 2 of the hidden
            ' field. If either key is missing, nothing is changed.
            If Session(ScrId & "PrntTlBarAXN") Is Nothing OrElse Session(ScrId & "CALLED") Is Nothing Then
                Exit Function
            End If
            Call FnChangeColValues("evOprtnTag", CStr(Session(ScrId & "PrntTlBarAXN")), False)
            Call ProcRetKeyFldValFrmSes(CStr(Session(ScrId & "CALLED")))
        Catch
            Throw
        End Try
    End Function

    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim IntI As Integer
            Dim CtrlID As String
            Dim CtrlEnable As String
            Dim CtrlVisible As String
            Dim CtrlReadOnly As String
            Dim CtrlRowHide As String
            Dim CtlClearCtl As String
            Dim CtlFocusToCtrl As String
            Dim StrScriptBlk As String

            For IntI = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(IntI)
                    CtrlID = ""
                    CtrlID = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    CtrlEnable = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    CtrlVisible = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    CtrlReadOnly = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    CtrlRowHide = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    CtlClearCtl = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    CtlFocusToCtrl = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))
                    ' Rows with an empty CTLID are skipped, along with their FOCUSTOCTRL. If
                    ' several rows name a focus control, the last one read wins.
                    If CtrlID <> "" Then
                        StrScriptBlk &= "FnTaskGroupsProp('" & CtrlID & "','" & CtrlEnable & "','" & CtrlVisible & "','" & CtrlReadOnly & "','" & CtrlRowHide & "','" & CtlClearCtl & "')" & vbCrLf

                        If CtlFocusToCtrl <> "" Then
                            '** THIS WILL HOLD THE CONTROL ID OF THE CONTROL THAT WILL GET FOCUS AFTER EXECUTING THE SERVER SIDE SCRIPT**'
                            ViewState("FocusToCtrl") = CtlFocusToCtrl
                        End If
                    End If
                End With
            Next
            Return StrScriptBlk
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim StrClientScript As String

            '****** This Above Procedure Would Return The Generated Client Side Script
            '** Register the Startup Client Script
            'Fetch the Client Script
            StrClientScript = FnOMTaskGroupsProp(dsFlds)
            ' With no task rows StrScriptBlk is never assigned and comes back as Nothing. VB
            ' treats Nothing as equal to "", so this check also covers the no-rows case.
            If StrClientScript <> "" Then ''** Start the OM Task Once the Value is Not Blank
                If Not IsStartupScriptRegistered("OMTask") Then
                    'Store OM Task Value in ViewState
                    ViewState("OMTaskGroup") = StrClientScript
                    Call ProcRegStartOMTask(StrClientScript, False)
                    'Store it in View state so that after a postback this value would be used.
                Else
                    'Store OM Task Value in ViewState
                    ViewState("OMTaskGroup") = StrClientScript
                    ' The last argument is True only when a startup script under the "OMTask" key
                    ' is already registered on this page.
                    Call ProcRegStartOMTask(StrClientScript, True)
                End If
                '****** This is for Retaining Focus once we Execute the OM Task Procedure 
                '****** The Control That we need to Retain Focus is Captured in a Global ViewState and is Retained when we execute OM Task
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim xmlNdList As System.Xml.XmlNodeList
            Dim xmlNd As System.Xml.XmlNode
            'PURPOSE : This Function Is Used To Assign The Resource Values To The Label
            'ARGUMENTS : xmlDoc - XML Document, Control - Control Collection, StrName - Label Name, ResValue)
            'RETURN : Label Value
            Dim BlnCaptionFound As Boolean = False
            Dim strXPath As String
            'Changed on 17/04/2007 for Validating Caption Read from Res Collection
            If Not ResValue = Nothing Then
                ' The caption is replaced only when a Table row has a PageCtlName equal to StrName
                ' and a PageCtlCaption child. Otherwise strCaptn is returned unchanged. An empty
                ' ResValue counts as Nothing here, so it never blanks a caption.
                strXPath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlNd = xmlDoc.SelectSingleNode(strXPath)
                If Not IsNothing(xmlNd) Then
                    xmlNdList = xmlNd.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNdList.Count > 0 Then
                        xmlNdList.Item(0).InnerText = ResValue
                        BlnCaptionFound = True
                    End If
                End If
                'Changed on 17/04/2007 for Validating Caption Read from Res Collection
            End If
            If BlnCaptionFound = True Then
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
            Dim IntCnt As Integer
            Dim StrData() As String
            Dim StrDetKeyValue() As String
            Dim IntCntForTotElems As Integer

            'First Veify if the Value is there?
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                ' evOMSessionValue is expected as "key|value,key|value". For example, "K1|A,K2|B"
                ' sets Session("K1")="A" and Session("K2")="B". Empty entries and entries with an
                ' empty key are skipped.
                StrData = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                IntCntForTotElems = StrData.Length - 1 'Syntax to Hold the Total No of Fields
                'Stores The Key No
                For IntCnt = 0 To IntCntForTotElems
                    'Stores The External Key Value
                    If Not StrData(IntCnt) = "" Then
                        ReDim StrDetKeyValue(2)
                        ' An entry with no "|" splits into a single element and is skipped.
                        StrDetKeyValue = FnSplit(StrData(IntCnt), "|")
                        If Not StrDetKeyValue(0) = "" AndAlso StrDetKeyValue.Length > 1 Then
                            'Assign Key Values to Query String
                            Session(StrDetKeyValue(0)) = StrDetKeyValue(1)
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

    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                'Put The Code to be executed when particular control triggers change event.
                'Put Code in this format only
                Case "CBOAgentStatus"
                    ' A change in CBOAgentStatus refills all five lists, not only the status list.
                    Call FnFillcombo(CBOAgentStatus, "DSAStatus")
                    Call FnFillcombo(CBOResidential, "DSAResiPrf")
                    Call FnFillcombo(CBOAddressproof, "DSAAddrPrf")
                    Call FnFillcombo(CBOTDSApplic, "DSATDS")
                    Call FnFillcombo(CBOGSTApplic, "DSAGST")
            End Select
        Catch
            Throw
        End Try
    End Function

    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            'Here the Strategy is when we open window on record modify then text value of hidden field is store in the viewstate and make this value empty if the value is matches then only fill it back otherwise ignore it
            'The same logic is used in the if showmodal return msg section on the aspx page, when we gets the mesg from the modal page, so no need of clearing the value of the hidden field
            'here the value of the viewstate is compared with the value of the tool bar hidden field which gets change on every postback, in this way the value of hidden field is restored up after postback
            'This ViewState Value is Created in Proc ShowErrorMsg of the Base Page
            Dim StrScValues() As String
            Dim StrScValuesN() As String

            ' The part before the first "#" is compared with ToolTxt. The normal pass parks the
            ' value in ViewState only when they differ. The error-message pass restores it only
            ' when they match, then empties ViewState so the value is restored at most once.
            If IsFrmErrMsg = False Then
                If Not HDNDynTlBrChange.Value = "" Then
                    StrScValues = Split(HDNDynTlBrChange.Value, "#")
                    If Not StrScValues(0) = ToolTxt.Value Then
                        ViewState("DynTlBar") = HDNDynTlBrChange.Value
                        HDNDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    StrScValuesN = Split(ViewState("DynTlBar"), "#")
                    If StrScValuesN(0) = ToolTxt.Value Then
                        HDNDynTlBrChange.Value = ViewState("DynTlBar")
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
            Dim dsGen As DataSet
            Dim strComboText As String = "<Select>"
            Dim strComboValue As String = ""
            Dim intCnt As Integer
            Dim tmpDtTi As Date
            Dim StrRely As String
            ' The timestamp is set before the XML message is built, so each list request carries
            ' the current date and time.
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsGen = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), False), "")
            ' The current selection is read before Items.Clear so that it can be selected again
            ' after the list is rebuilt from the middle tier.
            If Not IsNothing(ctrlName.SelectedItem) Then
                strComboText = ctrlName.SelectedItem.Text
                strComboValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            'Take the Resultset to DataSet
            If dsGen.Tables.Count > 0 Then
                With dsGen.Tables(0)
                    If .Rows.Count > 0 Then
                        'To Add the Item Description which is there in the GEN_LOOKUP Table to the ComboBox and its corresponding Sequence No as a hidden Value
                        For intCnt = 0 To .Rows.Count - 1
                            ' With two or more columns, column 0 is the text and column 1 the
                            ' value. With a single column, column 0 serves as both.
                            If .Columns.Count > 1 Then
                                ctrlName.Items.Add(New ListItem(.Rows(intCnt).Item(0), .Rows(intCnt).Item(1)))
                            Else
                                ctrlName.Items.Add(New ListItem(.Rows(intCnt).Item(0), .Rows(intCnt).Item(0)))
                            End If
                        Next
                    End If
                End With
            End If
            ' FindByValue returns Nothing when the earlier value is not in the refreshed list, so
            ' a selection that the new list lacks is not selected again. An
            ' empty earlier value always matches the "<Select>" item added above.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(strComboValue, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(strComboValue, "String")).Selected = True
        Catch
            Throw
        End Try
    End Function

    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim StrDetKeyValue() As String
            Dim IntCntForTotElems As Integer
            Dim intCnt As Integer

            ' Position 2 holds the action, 3 the branch ID and 4 the agent ID. Positions 0 and 1
            ' are not read here.
            StrDetKeyValue = Split(KeyWords, StrSeperator)
            'Syntax to Hold the Total No of Fields
            IntCntForTotElems = StrDetKeyValue.Length - 1
            'Start Assinging Key Values to its Respective Control in the Page
            For intCnt = 3 To IntCntForTotElems

                Select Case intCnt
                    Case 3
                        DirectCast(TXTBrID, TextBox).Text = StrDetKeyValue(3).ToString
                    Case 4
                        DirectCast(TXTAgentID, TextBox).Text = StrDetKeyValue(4).ToString
                        ' CHKPrimary is set from the same element as the agent ID, so it is
                        ' checked only when that element is exactly "Y".
                        Call FnSetBlnValue(CHKPrimary, StrDetKeyValue(4).ToString)
                End Select
            Next

            If StrDetKeyValue.Length > 2 Then
                Dim StrData As String
                StrData = StrDetKeyValue(2)
                Select Case StrData
                    ' For action "C", ToolTxt keeps "C" but the toolbar is drawn as "M". An empty
                    ' action becomes "Z" for both.
                    Case "C"
                        ToolTxt.Value = StrDetKeyValue(2)
                        Call FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        Call FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrDetKeyValue(2)
                        Call FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' With fewer than three elements the toolbar is not redrawn, and only ToolTxt is set to
                ' "Z".
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function


    ''=================================================================================================================================================================
    '' Main Screen Sub 's & Function 's 
    ''=================================================================================================================================================================
    ''
    Public Function FnAsgnSessionVar()
        Try
            'We are saving the previous action so that it can be passed back
            'Save to Session only if Derived From a Complete Screen Transaction 
            'OR Saved from PreValidate Page of The Current Screen 
            'And No Need to Save when the Current Page's Action is "Get"
            ''Start Code Change
            ''Changed on 25-apr-07
            If ViewState("OprtnTagTemp") <> Nothing Then
                ' The saved tag in ViewState takes precedence over evOprtnTag. Only its first
                ' character is passed on, and a Get action ("G") is passed as "N". An empty tag is
                ' stored as "".
                If Not Left(ViewState("OprtnTagTemp"), 1) = "G" Then
                    Session("ParentPgAction") = Left(ViewState("OprtnTagTemp"), 1)
                Else
                    Session("ParentPgAction") = "N"
                End If
            Else
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then
                    Session("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)
                Else
                    Session("ParentPgAction") = "N"
                End If
            End If
            ''END Change on 25-apr-07
        Catch
            Throw
        End Try
    End Function

    Public Function FnRetSessionVar()
        Try
            ' A screen of type "V" always reopens as "V". Otherwise the action saved in
            ' Session("ParentPgAction") is restored, and the dataset is refreshed to match.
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

    Public Function FnSaveValues() As Object
        Try
            Dim arrData(1) As String
            Call FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ''Call Object.SetToMethod(Parameter Values)
            arrData = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(arrData(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = arrData(0)
            Call FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function

    Public Function FnRetValues() As String
        Try
            Dim arrData(1) As String
            Call FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ''Call Object.FetchFromMethod(Parameter Values)
            arrData = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(arrData(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = arrData(0)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetUnauthorised() As String
        Try
            Dim arrData(1) As String
            Call FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ''Call Object.FetchFromMethod(Parameter Values)
            arrData = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(arrData(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = arrData(0)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetHistoryValues() As String
        Try
            Dim arrData(1) As String
            Call FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ''Call Object.FetchFromMethod(Parameter Values)
            arrData = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(arrData(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = arrData(0)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnGetDraftValues() As String
        Try

            Dim arrData(1) As String
            Call FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ''Call Object.FetchFromMethod(Parameter Values)
            arrData = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(arrData(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = arrData(0)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnDeleteValues() As String
        Try
            Dim arrData(1) As String
            Call FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            ''Call Object.DeleteMethod(Parameter Values)
            arrData = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(arrData(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = arrData(0)
            Call FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

End Class
