Option Strict Off
Option Explicit On
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Web
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTDeveloper


Partial Public Class UL_BuyingEntry_Add
    Inherits Page

    Private Function FnInitScrSessions()
        Try
            Dim strPrevQryStr As String = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(strPrevQryStr, TTPgQryStrPos.ModuleID) & "|"
            End If

            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strPrevQryStr, TTPgQryStrPos.ScreenId) & "|"
            End If

            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strPrevQryStr, TTPgQryStrPos.MenuPositon) & "|"
            End If

            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(strPrevQryStr, TTPgQryStrPos.AccessRight)
            End If

            If FnRetPageHdnVal(HdnPageQryStrVal.Value, TTPgQryStrPos.AccessRight) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, TTPgQryStrPos.AccessRight)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnRtnBlnValue(Ctrl) As String

        Try
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnSetBlnValue(ByRef Ctrl As Object, CtrlValue As String)
        Try
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnChkDBNull(strValue, StrType)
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
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnVerifyChildPage()
        Try
            '-- some child pages access by this page, if access by child page, the query string
            '-- will contain child=yes in the query string
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            ElseIf Request.QueryString("CHILD") = "YES" Then
                IsChildPage = True
            ElseIf Request.QueryString("CHILD") = "NO" Then
                IsChildPage = False
            End If
            '-- store the value in the view state
            ViewState("IsChildPage") = IsChildPage
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnGetItAction()
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, TTPgQryStrPos.ScreenId)
            '-- 1. if the parent page is passed into this page, retrieve the value which determines the action 
            '--    (toolbar action)performed by this page to the corresponding coln entvar
            If Session(strScrId & "PrntTlBarAXN") IsNot Nothing Then
                If Session(strScrId & "CALLED") IsNot Nothing Then
                    FnChangeColValues("evOprtnTag", Session(strScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(strScrId & "CALLED"))
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim m_intRowCount As Integer
            m_intRowCount = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            Dim m_intCount As Integer
            Dim StrOMTaskGroup As String
            Dim strEnable As String
            Dim strVisible As String
            Dim strReadonly As String
            Dim strClearCtl As String
            Dim strFocusToCtrl As String
            Dim m_dtrowTask As DataRow

            For m_intCount = 0 To m_intRowCount
                m_dtrowTask = dsFlds.Tables("TBLOMTASK").Rows(m_intCount)
                Dim strCtlId As String = ""

                '-- retriving information from one row of the data from TBLOMTASK each time from the dataset
                strCtlId = Trim(FnChkDBNull(m_dtrowTask.Item("CTLID"), "String"))
                strEnable = LCase(Trim(FnChkDBNull(m_dtrowTask.Item("ENABLE"), "String")))
                strVisible = LCase(Trim(FnChkDBNull(m_dtrowTask.Item("VISIBLE"), "String")))
                strReadonly = LCase(Trim(FnChkDBNull(m_dtrowTask.Item("READONLY"), "String")))
                Dim strRowHide As String = LCase(Trim(FnChkDBNull(m_dtrowTask.Item("ROWHIDE"), "String")))
                strClearCtl = LCase(Trim(FnChkDBNull(m_dtrowTask.Item("CLEARCTL"), "String")))
                strFocusToCtrl = Trim(FnChkDBNull(m_dtrowTask.Item("FOCUSTOCTRL"), "String"))

                '-- assigning the properties of each group into the string StrOMTaskGroup which later passed into javascript for execution
                If strCtlId <> "" Then
                    StrOMTaskGroup &= "FnTaskGroupsProp('" & strCtlId & "','" & strEnable & "','" & strVisible & "','" & strReadonly & "','" & strRowHide & "','" & strClearCtl & "')" & vbCrLf
                    If strFocusToCtrl <> "" Then
                        ViewState("FocusToCtrl") = strFocusToCtrl
                    End If
                End If
                m_dtrowTask = Nothing
            Next

            Return StrOMTaskGroup
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnGetOMTaskGroup(dsFlds As DataSet)
        Try
            Dim StrOMTaskGroup As String = FnOMTaskGroupsProp(dsFlds)
            If StrOMTaskGroup <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = StrOMTaskGroup
                    ProcRegStartOMTask(StrOMTaskGroup, False)
                Else
                    ViewState("OMTaskGroup") = StrOMTaskGroup
                    ProcRegStartOMTask(StrOMTaskGroup, True)
                End If

                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(ViewState("FocusToCtrl"))
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, strCaptn As String, StrName As String, ResValue As String) As String
        Try
            Dim IsSucess As Boolean = False
            Dim nlstCaptn As XmlNodeList
            Dim nodeCaptn As XmlNode
            Dim strXPath As String
            If ResValue <> Nothing Then
                strXPath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                nodeCaptn = xmlDoc.SelectSingleNode(strXPath)
                If Not IsNothing(nodeCaptn) Then
                    nlstCaptn = nodeCaptn.ParentNode.SelectNodes("PageCtlCaption")
                    If nlstCaptn.Count > 0 Then
                        nlstCaptn.Item(0).InnerText = ResValue
                        IsSucess = True
                    End If
                End If
            End If
            If IsSucess Then
                Return ResValue
            Else
                Return strCaptn
            End If


        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnAssgnSessValFrmOM()
        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim strSessValueList() As String = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                Dim intSessCtr As Integer
                For intSessCtr = 0 To (strSessValueList.Length - 1)
                    If strSessValueList(intSessCtr) <> "" Then
                        Dim tmpSessID(2) As String
                        tmpSessID = FnSplit(strSessValueList(intSessCtr), "|")
                        If tmpSessID(0) <> "" AndAlso tmpSessID.Length > 1 Then
                            Session(tmpSessID(0)) = tmpSessID(1)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Dim strField() As String
            strField = Split(CStr(Value), CStr(Splitter))
            FnSplit = strField
        Catch ex As Exception
            Throw
        End Try
    End Function


    Private Function FnCtlSpecTasks(CtlID As String)
        Try
            Select Case CtlID
                Case "CBOFundType"
                    FnFillcombo(CBOFundType, "FUND1")
                Case "CBOLockInType"
                    FnFillcombo(CBOLockInType, "Lock")
                Case "CBOInvestmentType"
                    FnFillcombo(CBOInvestmentType, "INVEST")
            End Select

        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If Not IsFrmErrMsg Then
                If HdnDynTlBrChange.Value <> "" Then
                    Dim strDyn() As String
                    strDyn = Split(HdnDynTlBrChange.Value, "#")
                    If strDyn(0) <> ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim strDyn() As String
                    strDyn = Split(ViewState("DynTlBar"), "#")
                    If strDyn(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnFillcombo(ctrlName As DropDownList, strPurpose As String)
        Try
            Dim dsDesc As DataSet
            Dim intPtr As Integer
            Dim tblCurTable As DataTable
            Dim tblRowNum As Integer
            Dim TextVal As String = "<Select>"
            Dim ValueVal As String = ""

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            dsDesc = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")
            If Not IsNothing(ctrlName.SelectedItem) Then
                TextVal = ctrlName.SelectedItem.Text
                ValueVal = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsDesc.Tables.Count > 0 Then
                tblCurTable = dsDesc.Tables(0)
                If tblCurTable.Rows.Count > 0 Then
                    For intPtr = 0 To tblCurTable.Rows.Count - 1
                        If tblCurTable.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(CType(tblCurTable.Rows(intPtr)(0), String), tblCurTable.Rows(intPtr)(1)))
                        Else
                            ctrlName.Items.Add(New ListItem(CType(tblCurTable.Rows(intPtr)(0), String), tblCurTable.Rows(intPtr)(0)))
                        End If
                    Next
                End If
                tblCurTable = Nothing
            End If
            Dim liSelItem As ListItem = ctrlName.Items.FindByValue(FnChkDBNull(ValueVal, "String"))
            If liSelItem IsNot Nothing Then liSelItem.Selected = True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function ProcRetKeyFldValFrmSes(KeyWords As String)
        Try
            Dim strKeyFlds() As String
            Dim intFldCtr As Integer
            Dim intMaxFld As Integer
            strKeyFlds = Split(KeyWords, StrSeperator)
            intMaxFld = strKeyFlds.Length - 1
            For intFldCtr = 3 To intMaxFld
                Select Case intFldCtr
                    Case 3
                        CType(TXTAcctID, TextBox).Text = strKeyFlds(3).ToString
                End Select
            Next
            If strKeyFlds.Length > 2 Then
                Select Case strKeyFlds(2)
                    Case "C"
                        ToolTxt.Value = strKeyFlds(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = strKeyFlds(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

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
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnRetSessionVar()
        Try
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = Session("ParentPgAction")
            End If
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnSaveValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp("yyyy-MM-dd"), False)
            Dim StrXmlString() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrXmlString(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = StrXmlString(0)
            FnExecuteTask(False)

        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnRetValues() As String
        Try
            Dim StrXmlString() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp("yyyy-MM-dd"), False)
            StrXmlString = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrXmlString(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = StrXmlString(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnGetUnauthorised() As String
        Try
            Dim StrXmlString() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp("yyyy-MM-dd"), False)
            StrXmlString = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrXmlString(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = StrXmlString(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnGetHistoryValues() As String
        Try
            Dim StrXmlString() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp("yyyy-MM-dd"), False)
            StrXmlString = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrXmlString(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = StrXmlString(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnGetDraftValues() As String
        Try
            Dim StrXmlString() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp("yyyy-MM-dd"), False)
            StrXmlString = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrXmlString(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = StrXmlString(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnDeleteValues() As String
        Try
            Dim StrXmlString() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp("yyyy-MM-dd"), False)
            StrXmlString = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrXmlString(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = StrXmlString(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
