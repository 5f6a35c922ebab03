Option Explicit On

Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Xml
Imports Trans = System.Web.HttpContext
Imports System.Data.SqlClient
Imports System.Math
Imports System.IO
Imports System
Imports System.Reflection
Imports System.Resources
Imports System.Web.UI

Imports Operations
Imports BusnLogic
Imports TTUser
Imports TTForm
Imports TTDate
Imports TTGrid
Imports TTCurrency
Imports TTdTNumber
Imports TT4Web
Imports System.Web
Imports System.Web.HttpUtility
Imports System.Environment
Imports DAL_CustInfo.clsDataAcs
Imports OM_CustInfo.clsOperations
Imports TTDataAccess
Imports TTDataAccess.clsUtilities
Imports TTDataAccess.Logging
Imports WELNONOFRW


#Region "Documentation"
'File Name			: UL_PritaLixIssue_Add.aspx.vb
'Creation date		: 220307
'Purpose			: Upgradation/Enhancement of Code
#End Region

#Region "Page Load"
Partial Public Class UL_PritaLixIssue_Add
    Inherits System.Web.UI.Page


#Region "Page Variable"

    Private Function FnVerifyChildPage() As Object
        Try
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            ElseIf Request.QueryString("CHILD") = "YES" Then
                IsChildPage = True
            ElseIf Request.QueryString("CHILD") = "NO" Then
                IsChildPage = False
            End If
            ViewState("IsChildPage") = IsChildPage
        Catch Excep As Exception
            Throw (Excep)
        End Try
    End Function

#End Region

#Region "ROUTING SCREEN FROM APPLICATION SUMMARY"

    'Added for session mgt
    Private Function FnInitScrSessions()

        Try
            Dim StrOldPageQryStrVal As String = HdnPageQryStrVal.Value
            If (Request.QueryString("MID") <> "") Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") + "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrOldPageQryStrVal, 1) + "|"
            End If
            If (Request.QueryString("SCR") <> "") Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrOldPageQryStrVal, 2) + "|"
            End If
            If (Request.QueryString("MPT") <> "") Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrOldPageQryStrVal, 3) + "|"
            End If
            If (Request.QueryString("ACR") <> "") Then

                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrOldPageQryStrVal, 4)

            End If
            If (FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "") Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            If Ctrl.Checked = True Then
                FnRtnBlnValue = "Y"
            Else
                FnRtnBlnValue = "N"
            End If
        Catch Excep As Exception
            Throw (Excep)
        End Try
    End Function
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch Excep As Exception
            Throw (Excep)
        End Try
    End Function

    Public Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object)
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
            'to filter the linebreaks
            strValue = Replace(strValue, ControlChars.CrLf, "")
            strValue = Replace(strValue, ControlChars.Cr, "")
            strValue = Replace(strValue, ControlChars.Lf, "")
            Return Trim(strValue)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

#Region " Task Specific Variables"

    'choice based operation starts here   

    Private Function FnGetItAction()

        Try

            Dim StrPrntSessKeyValue As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrPrntSessKeyValue & "PrntTlBarAXN") Is Nothing = False Then
                If Session(StrPrntSessKeyValue & "CALLED") Is Nothing = False Then
                    FnChangeColValues("evOprtnTag", Session(StrPrntSessKeyValue & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrPrntSessKeyValue & "CALLED"))
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "TASK GROUPS PROPERTY FUNCTION"
    ''' <summary>
    ''' Function to register the script while loading the page.
    ''' </summary>
    ''' <param name="dsFlds">TASK Set Controls defined from OMTASK</param>
    ''' <remarks></remarks>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String

        Try
            Dim I As Integer
            Dim strCtlID As String
            Dim strEnableProp As String
            Dim strVisibleProp As String
            Dim strReadOnlyProp As String
            Dim strRowHide As String
            Dim strClearControl As String
            Dim strFocusToCtrl As String
            For I = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(I)
                    strCtlID = ""
                    strCtlID = CStr(Trim(FnChkDBNull(.Item("CTLID"), "String")))
                    strEnableProp = LCase(CStr(Trim(FnChkDBNull(.Item("ENABLE"), "String"))))
                    strVisibleProp = LCase(CStr(Trim(FnChkDBNull(.Item("VISIBLE"), "String"))))
                    strReadOnlyProp = LCase(CStr(Trim(FnChkDBNull(.Item("READONLY"), "String"))))
                    strRowHide = LCase(CStr(Trim(FnChkDBNull(.Item("ROWHIDE"), "String"))))
                    strClearControl = LCase(CStr(Trim(FnChkDBNull(.Item("CLEARCTL"), "String"))))
                    strFocusToCtrl = CStr(Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String")))
                    If strCtlID <> "" Then
                        FnOMTaskGroupsProp += "FnTaskGroupsProp('" & strCtlID & "','" & strEnableProp & "','" & strVisibleProp & "','" & strReadOnlyProp & "','" & strRowHide & "','" & strClearControl & "')" & ControlChars.NewLine
                        If strFocusToCtrl <> "" Then
                            ViewState("FocusToCtrl") = strFocusToCtrl
                            SetFocus(strFocusToCtrl)
                        End If
                    End If
                End With
            Next

        Catch Excep As Exception
            Throw (Excep)
        End Try

    End Function
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strOMTaskGroupProperty As String
            strOMTaskGroupProperty = FnOMTaskGroupsProp(dsFlds)
            If strOMTaskGroupProperty <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = strOMTaskGroupProperty
                    ProcRegStartOMTask(strOMTaskGroupProperty, False)
                Else
                    ViewState("OMTaskGroup") = strOMTaskGroupProperty
                    ProcRegStartOMTask(strOMTaskGroupProperty, True)
                End If
            End If
        Catch Excep As Exception
            Throw (Excep)
        End Try
    End Function

#End Region

#Region "OM CAPTIONXML HANDLING"
    ''' <summary>
    ''' this function to assign captions to the controls
    ''' </summary>
    ''' <param name="xmlDoc"></param>
    ''' <param name="strCaptn"></param>
    ''' <param name="StrName"></param>
    ''' <param name="ResValue"></param>
    ''' <remarks></remarks>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String

        Try

            Dim xmlnodelist As XmlNodeList
            Dim xmlnode As XmlNode
            Dim strXPath As String
            Dim blnAsgnCapt As Boolean = False
            If ResValue <> Nothing Then
                strXPath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlnode = xmlDoc.SelectSingleNode(strXPath)
                If Not IsNothing(xmlnode) Then
                    xmlnodelist = xmlnode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlnodelist.Count > 0 Then
                        xmlnodelist.Item(0).InnerText = ResValue
                        blnAsgnCapt = True
                    End If
                End If
            End If
            If blnAsgnCapt = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch Excep As Exception
            Throw (Excep)
        End Try
    End Function
#End Region

#Region "FUNCTION TO ASSIGN SESSION VALUES FROM JAVASCRIPT"
    Private Function FnAssgnSessValFrmOM()
        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim strOMSessionValues() As String = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                Dim strSessionValuesTot() As String
                Dim i As Integer
                For i = 0 To strOMSessionValues.Length - 1
                    If strOMSessionValues(i) <> "" Then
                        ReDim strSessionValuesTot(2)
                        strSessionValuesTot = FnSplit(strOMSessionValues(i), "|")
                        If strSessionValuesTot(0) <> "" AndAlso strSessionValuesTot.Length > 1 Then
                            Session(strSessionValuesTot(0)) = strSessionValuesTot(1)
                        End If
                    End If
                Next
            End If
        Catch Excep As Exception
            Throw (Excep)
        End Try
    End Function
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
        Catch Excep As Exception
            Throw (Excep)
        End Try
    End Function
#End Region

#Region "FUNCTION TO ASSIGN DEFAULT VALUES ON CONTROL ID"
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case "CBOCyID"
                    FnFillcombo(CBOCyID, "cy")
            End Select
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
#End Region

#Region "Fn Record Modified Status"
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If Not IsFrmErrMsg Then
                If HdnDynTlBrChange.Value <> "" Then
                    Dim arrDynToolHistory() As String
                    arrDynToolHistory = Split(HdnDynTlBrChange.Value, "#")
                    ''If both match, ingore. (i.e.,) See Page Still Loading 
                    ''So, Again preserve original value in Hiddden Field
                    If arrDynToolHistory(0) <> ToolTxt.Value Then ''Strickly i have to write == condtn. as != has been used to avoid lousy logic . Here presrve original values to Post BAck State 
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                ''If from Error Msg Button Click (Error while performing the operation) retain the current action from dyn. toolbar to restrict 
                ''Repeated Calls, If it failure once, it will be failed until fall back with Tool Bar Action
                If (ViewState("DynTlBar") <> "") Then
                    Dim arrDynToolHistory() As String
                    arrDynToolHistory = Split(CStr(ViewState("DynTlBar")), "#")
                    ''If both match, ingore. tHIS Will Happens if Erros Msg From Save and Refresh i.e., Two steps Process
                    If ((arrDynToolHistory(0)) = ToolTxt.Value) Then
                        HdnDynTlBrChange.Value = CStr(ViewState("DynTlBar"))
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If

        Catch Excep As Exception
            Throw (Excep)
        End Try
    End Function
#End Region

#Region "Fn Fill Combo"
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try


            Dim strSelText As String = "<Select>"
            Dim strSelValue As String = ""

            Dim dsLstItm As DataSet
            Dim dtLstItm As DataTable
            Dim intXmlMsgCnt As Integer
            Dim inti As Integer
            ''---- First Save the Combo0 SelectedItem text and Value so as to verify while binding the Combo ----
            ''----Intially Empty So has to <Select> ----

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsLstItm = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")

            If Not (IsNothing(ctrlName.SelectedItem)) Then
                strSelText = ctrlName.SelectedItem.Text
                strSelValue = ctrlName.SelectedItem.Value
            End If

            ''-----Now Clear the Existing Items From Combo----


            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", "")) 'Fresh Binding With <Select> Default Item

            ''------To Bind Fresh Values from DataSet----- 

            If dsLstItm.Tables.Count > 0 Then
                dtLstItm = dsLstItm.Tables(0)

                If dtLstItm.Rows.Count > 0 Then

                    For intXmlMsgCnt = 0 To dtLstItm.Rows.Count - 1
                        If dtLstItm.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(CStr(dtLstItm.Rows(intXmlMsgCnt).Item(0)), CStr(dtLstItm.Rows(intXmlMsgCnt).Item(1))))
                        Else
                            ctrlName.Items.Add(New ListItem(CStr(dtLstItm.Rows(intXmlMsgCnt).Item(0)), CStr(dtLstItm.Rows(intXmlMsgCnt).Item(0))))
                        End If
                    Next

                End If
                dtLstItm = Nothing
            End If

            ''This Addtional Step is to Find Out Previous SelectedText From Combo0 and SetValue to it. [ If it Still Exist in the Combo after Rebinding]
            Dim liPrevSel As ListItem = ctrlName.Items.FindByValue(CStr(FnChkDBNull(strSelValue, "String")))
            If Not IsNothing(liPrevSel) Then
                liPrevSel.Selected = True
            End If


        Catch Excep As Exception
            Throw (Excep)
        End Try
    End Function

#End Region
#Region "DENOMINATION IMPLEMENTATION"
    Private Function FnFormDenomXML(ByVal objBOCtrl As TTBusnOptions, Optional ByVal objDenom As CyDenom = Nothing)
        Try

            Dim blnDenomExist As Boolean
            Dim ExtractResult As Double
            Dim dsTxnDenom As DataSet
            Dim dsDenomDet As DataSet
            Dim intRowCnt As Integer
            Dim intDenomCount As Integer
            Dim intDenomCnt As Integer
            Dim intRowNo As Integer
            Dim drDenom As DataRow
            Dim intNewRowNo As Integer

            dsTxnDenom = New DataSet
            dsDenomDet = New DataSet

            If objBOCtrl.IsDenomReq = TTBusnOptions.TTYesNo.tyesno_Yes And IsNothing(objDenom) = False Then
                If objBOCtrl.GetXML <> "" Then
                    dsDenomDet = New DataSet
                    dsDenomDet.Tables.Add("Table")
                    With dsDenomDet.Tables(0).Columns
                        dsDenomDet.Tables(0).TableName = "ITEMDET"
                        intNewRowNo = 0
                        dsDenomDet.DataSetName = "DenomDet"
                        With dsDenomDet.Tables(0).Columns
                            .Add("CyID", Type.GetType("System.String"))
                            .Add("Amount", Type.GetType("System.String"))
                            .Add("DenAmt", Type.GetType("System.String"))
                            .Add("TxnType", Type.GetType("System.String"))
                        End With
                    End With

                    dsTxnDenom = objTdll.FnXMLToDS(objBOCtrl.GetXML, "")
                    For intRowCnt = 0 To dsTxnDenom.Tables(0).Rows.Count - 1
                        If dsDenomDet.Tables(0).Rows.Count > 0 Then
                            blnDenomExist = False
                            For intDenomCnt = 0 To dsDenomDet.Tables(0).Rows.Count - 1
                                If dsTxnDenom.Tables(0).Rows(intRowCnt).Item("CyID") = dsDenomDet.Tables(0).Rows(intDenomCnt).Item("CyID") Then
                                    ExtractResult = CDbl(dsTxnDenom.Tables(0).Rows(intRowCnt).Item("TxnAmount")) + ExtractResult
                                    blnDenomExist = True
                                    Exit For
                                Else
                                    ExtractResult = CDbl(dsTxnDenom.Tables(0).Rows(intRowCnt).Item("TxnAmount"))
                                End If
                            Next
                        Else
                            ExtractResult = CDbl(dsTxnDenom.Tables(0).Rows(intRowCnt).Item("TxnAmount"))
                        End If
                        If Not blnDenomExist Then
                            drDenom = dsDenomDet.Tables(0).NewRow()
                            dsDenomDet.Tables(0).Rows.Add(drDenom)
                            With dsDenomDet.Tables(0).Rows(intNewRowNo)
                                .Item("CyID") = dsTxnDenom.Tables(0).Rows(intRowCnt).Item("CyID")
                                .Item("Amount") = ExtractResult
                                .Item("DenAmt") = "0"
                                .Item("TxnType") = dsTxnDenom.Tables(0).Rows(intRowCnt).Item("Option")
                            End With
                            intNewRowNo = intNewRowNo + 1
                        Else
                            For intDenomCount = 0 To dsDenomDet.Tables(0).Rows.Count - 1
                                If dsTxnDenom.Tables(0).Rows(intRowCnt).Item("CyID") = dsDenomDet.Tables(0).Rows(intDenomCount).Item("CyID") Then
                                    dsDenomDet.Tables(0).Rows(intDenomCount).Item("Amount") = CDbl(dsDenomDet.Tables(0).Rows(intDenomCount).Item("Amount")) + CDbl(dsTxnDenom.Tables(0).Rows(intRowCnt).Item("TxnAmount"))
                                    dsDenomDet.Tables(0).Rows(intDenomCount).Item("DenAmt") = "0"
                                End If
                            Next
                        End If
                    Next
                    objDenom.DenomDet = objTdll.FnXMLInAttrFrmt(dsDenomDet)
                End If
            End If
        Catch Excep As Exception
            Throw (Excep)
        End Try
    End Function
#End Region
#Region " Injected Return Value Data Getting From Parent"

    ''' <summary>
    ''' This Function invokes Return Keyword as Key to Value 
    ''' </summary>
    ''' <param name="KeyWords"></param>
    ''' <returns></returns>
    ''' <remarks>Created 09022006 for Issue while Adding -navigating back through Cancel-, Missing Ctrls. </remarks>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim Loop_KeyWords As Integer

            Dim StrArr_KeyWords() As String
            StrArr_KeyWords = Split(KeyWords, StrSeperator)
            'If More Than 1 Key Word need to process Here
            For Loop_KeyWords = 3 To StrArr_KeyWords.Length - 1 ''FrmBnkBrCtrlID->fw_menu->dp_key 1->dp_key2
                Select Case Loop_KeyWords
                    Case 3
                        HDNOprBrID.Value = StrArr_KeyWords(3).ToString()
                    Case 4
                        FnSetBlnValue(CHKCHKForIDH, StrArr_KeyWords(4).ToString())
                    Case 5
                        TXTOprID.Text = StrArr_KeyWords(5).ToString()
                    Case 6
                        LBLBusnDt.Text = StrArr_KeyWords(6).ToString()
                    Case 7
                        TTNInsGrpID.Text = StrArr_KeyWords(7).ToString()

                End Select
            Next
            If (StrArr_KeyWords.Length > 2) Then  ',i.e.,No Task Mode -V,M,D Vals Injected back expressly through URL.
                Dim strTaskMode As String = StrArr_KeyWords(2)
                Select Case strTaskMode  ' Task Mode
                    Case "C"
                        ToolTxt.Value = "M"
                    Case ""
                        ToolTxt.Value = "Z"
                    Case Else
                        ToolTxt.Value = StrArr_KeyWords(2) '' M,V,D
                End Select
                If Session("PRIMARYKEY") Is Nothing = False Then
                    HDN_HDU_PK_ID.Value = Session("PRIMARYKEY")
                    BtnParent.Visible = True
                    HDNQryVUAcronym.Value = Session("ACRONYM")

                    FnLoadBsnsOptns()
                    FnFormDenomXML(TTBIntAcctTxn)
                    FnToolbarActions(ToolTxt.Value, True)
                    TTBIntAcctTxn.ShowPending = "Y"
                End If
                Session("PRIMARYKEY") = Nothing
            Else
                ToolTxt.Value = "Z"
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region " Set/Retrieve Session Value "
    ''' <summary>
    ''' Sets the Session Value
    ''' </summary>
    ''' <remarks></remarks>
    Public Function FnAsgnSessionVar()
        Try

            If ViewState("OprtnTagTemp") <> Nothing Then
                If Left(CStr(ViewState("OprtnTagTemp")), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else

                    Session("ParentPgAction") = Left(CStr(ViewState("OprtnTagTemp")), 1)
                End If
            Else
                If Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else

                    Session("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)
                End If
            End If


        Catch Excep As Exception
            Throw (Excep)
        End Try
    End Function
    ''' <summary>
    ''' Function to retrive the session Value
    ''' </summary>
    ''' <remarks></remarks>
    Public Function FnRetSessionVar()
        Try
            If (StrScrType = "V") Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = Session("ParentPgAction")
            End If

            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            'Here fill the DataSet that will be passed to OBject Module.
            FnAssignToDataset()
        Catch Excep As Exception
            Throw (Excep)
        End Try
    End Function

    ''' <summary>
    ''' This function inserts the data
    ''' </summary>
    ''' <remarks></remarks>
    Public Function FnSaveValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim strXMLOUTPUTTEMP() As String
            strXMLOUTPUTTEMP = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strXMLOUTPUTTEMP(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strXMLOUTPUTTEMP(0)
            FnExecuteTask(False)

        Catch Excep As Exception

            Throw (Excep)

        End Try
    End Function
    ''' <summary>
    ''' This function retrieves the data
    ''' </summary>
    ''' <remarks></remarks>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            'Then pass that string to BO module.

            Dim strXMLOUTPUTTEMP() As String
            strXMLOUTPUTTEMP = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            'Unpack the returned string into appropriate datasets.
            objXmlMsg.FuncGetXMLString(strXMLOUTPUTTEMP(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strXMLOUTPUTTEMP(0)
            FnExecuteTask(False)

        Catch Excep As Exception
            Throw (Excep)
        End Try
    End Function

#End Region

End Class
#End Region
