Imports System
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web


Partial Public Class UL_RefinanceMstCrtn : Inherits System.Web.UI.Page

#Region " Global Variable Declaration "

#End Region

#Region " Page Controls "

#End Region

#Region " User Functions "
    '-----------------------------------------------------------------------------------------------
    '	Function : FnRtnBlnValue
    '	Purpose  : Returns bool "Y" and "N" based on the checkbox status
    '-----------------------------------------------------------------------------------------------
    Private Function FnRtnBlnValue(ByVal Ctrl) As String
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
    '-----------------------------------------------------------------------------------------------
    '	Function : FnChkDBNull
    '	Purpose  : Handles DBNull value in Dataset Tables and returns the corresponding Variant Data.
    '-----------------------------------------------------------------------------------------------
    Function FnChkDBNull(ByVal strValue, ByVal StrType)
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
        Catch ex As Exception
            Throw
        End Try
    End Function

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
        Catch ex As Exception
            Throw
        End Try
    End Function

    '-----------------------------------------------------------------------------------------------
    '	Function : FnGetItAction
    '	Purpose  : Gets if any toolbar action has to be executed in the current form from query string
    '-----------------------------------------------------------------------------------------------
    Private Function FnGetItAction()


        Try
            Dim strPageID As String

            strPageID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not Session(strPageID & "PrntTlBarAXN") Is Nothing Then
                If Not Session(strPageID & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(strPageID & "PrntTlBarAXN"), False)
                    Call ProcRetKeyFldValFrmSes(Session(strPageID & "CALLED"))
                End If
            End If

        Catch ex As Exception
            Throw
        End Try

    End Function

    '-----------------------------------------------------------------------------------------------
    '	Function : FnOMTaskGroupsProp
    '	Purpose  : Builds the client script calls for the OM task group properties of the controls
    '-----------------------------------------------------------------------------------------------
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim intCnt As Integer
            Dim drowRows As DataRow
            Dim strJavaCodeScript As String = ""
            Dim strClrCtlIds As String
            Dim strCTLID As String
            Dim strENABLE As String
            Dim strREADONLY As String
            Dim strVISIBLE As String
            Dim strROWHIDE As String
            Dim strFocusCtlID As String
            For intCnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                drowRows = dsFlds.Tables("TBLOMTASK").Rows(intCnt)
                strCTLID = ""
                strCTLID = Trim(FnChkDBNull(drowRows("CTLID"), "String"))
                strENABLE = LCase(Trim(FnChkDBNull(drowRows("ENABLE"), "String")))
                strVISIBLE = LCase(Trim(FnChkDBNull(drowRows("VISIBLE"), "String")))
                strREADONLY = LCase(Trim(FnChkDBNull(drowRows("READONLY"), "String")))
                strROWHIDE = LCase(Trim(FnChkDBNull(drowRows("ROWHIDE"), "String")))
                strClrCtlIds = LCase(Trim(FnChkDBNull(drowRows("CLEARCTL"), "String")))
                strFocusCtlID = Trim(FnChkDBNull(drowRows("FOCUSTOCTRL"), "String"))
                If strCTLID <> "" Then
                    strJavaCodeScript = strJavaCodeScript & "FnTaskGroupsProp('" & strCTLID & "','" & strENABLE & "','" & strVISIBLE & "','" & strREADONLY & "','" & strROWHIDE & "','" & strClrCtlIds & "')" & vbCrLf
                    If strFocusCtlID <> "" Then
                        ViewState("FocusToCtrl") = strFocusCtlID
                        SetFocus(strFocusCtlID)
                    End If
                End If
                drowRows = Nothing
            Next
            Return strJavaCodeScript
        Catch ex As Exception
            Throw
        End Try
    End Function

    '-----------------------------------------------------------------------------------------------
    '	Function : FnGetOMTaskGroup
    '	Purpose  : Get the OMTasks grouping from the DB and the works out the logic for the  enable, visibility and readonly of 
    '               the controls for dynamic client side calls
    '-----------------------------------------------------------------------------------------------
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strJScript As String
            strJScript = FnOMTaskGroupsProp(dsFlds)
            If strJScript <> "" Then
                If Not IsStartupScriptRegistered("OMTask") Then
                    ViewState("OMTaskGroup") = strJScript
                    Call ProcRegStartOMTask(strJScript, False)
                Else
                    ViewState("OMTaskGroup") = strJScript
                    Call ProcRegStartOMTask(strJScript, True)
                End If
            End If


        Catch ex As Exception
            Throw
        End Try

    End Function


    '-----------------------------------------------------------------------------------------------
    '	Function : FnAsgnCaptn
    '	Purpose  : assigns values to the language dictionary
    '-----------------------------------------------------------------------------------------------
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim strXPath As String
            Dim xNodeList As System.Xml.XmlNodeList
            Dim xNode As System.Xml.XmlNode
            Dim blnUpdated As Boolean

            blnUpdated = False

            If ResValue <> Nothing Then
                strXPath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"

                xNode = xmlDoc.SelectSingleNode(strXPath)

                If IsNothing(xNode) = False Then

                    'Find the appropriate control caption and replace it with new value
                    xNodeList = xNode.ParentNode.SelectNodes("PageCtlCaption")

                    If xNodeList.Count > 0 Then
                        xNodeList.Item(0).InnerText = ResValue
                        blnUpdated = True
                    End If
                End If
            End If
            If blnUpdated = True Then
                Return ResValue
            Else
                Return strCaptn
            End If

        Catch ex As Exception
            Throw
        End Try

    End Function


    '-----------------------------------------------------------------------------------------------
    '	Function : FnAssgnSessValFrmOM
    '	Purpose  : Assigns session values sent from Order Master to the respective controls
    '-----------------------------------------------------------------------------------------------
    Private Function FnAssgnSessValFrmOM()
        Try
            Dim intRCnt As Integer
            Dim intCount As Integer
            Dim strVal() As String
            Dim strList() As String
            If FnRtnColValue("evOMSessionValue") <> "" Then
                strVal = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                intCount = strVal.Length - 1
                For intRCnt = 0 To intCount Step 1
                    If strVal(intRCnt) <> "" Then
                        ReDim strList(2)
                        strList = FnSplit(strVal(intRCnt), "|")
                        If strList(0) <> "" AndAlso strList.Length > 1 Then
                            Session(strList(0)) = strList(1)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    '-----------------------------------------------------------------------------------------------
    '	Function : FnSplit
    '	Purpose  : Splitting the text based on the delimiter specified 
    '-----------------------------------------------------------------------------------------------
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Dim strArray() As String
            strArray = Split(Value, Splitter)
            Return strArray
        Catch ex As Exception
            Throw
        End Try
    End Function
    '-----------------------------------------------------------------------------------------------
    '	Function : FnCtlSpecTasks
    '	Purpose  : Handling Control Specific tasks
    '                < DORMANT CODE >
    '-----------------------------------------------------------------------------------------------
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Dim StrCtlId As String = CtlID
            Select Case StrCtlId


            End Select
        Catch ex As Exception
            Throw
        End Try
    End Function
    '-----------------------------------------------------------------------------------------------
    '	Function : FnRecModifyStatus
    '	Purpose  : Handling Record modified status
    '               If any change is made , and if there is 
    '               any other toolbar action performed other than Save or Undo, we should 
    '               warn the user
    '-----------------------------------------------------------------------------------------------
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            If IsFrmErrMsg = False Then
                If HdnDynTlBrChange.Value <> "" Then
                    Dim StrTlBChange() As String = Split(HdnDynTlBrChange.Value, "#")
                    If Not StrTlBChange(0) = ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim StrTlBChange() As String = Split(ViewState("DynTlBar"), "#")
                    If StrTlBChange(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If

        Catch ex As Exception
            Throw
        End Try

    End Function
    '-----------------------------------------------------------------------------------------------
    '	Function : FnFillcombo
    '	Purpose  : Populating the select portion of the combo 
    '	      This function will fill the data for the respective combo
    ' ctrlName  - Respective control of the combo
    ' strPurpose - Parameter which will decide the business in the business object design 
    '-----------------------------------------------------------------------------------------------
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim StrDrpText As String = "<Select>"
            Dim StrDrpValue As String = ""

            Dim dsPop As DataSet
            Dim intCount As Integer
            Dim intDspRow As Integer

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsPop = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)), "")

            If Not IsNothing(ctrlName.SelectedItem) Then
                StrDrpText = ctrlName.SelectedItem.Text
                StrDrpValue = ctrlName.SelectedItem.Value
            End If

            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))

            If dsPop.Tables.Count > 0 Then
                With dsPop.Tables(0)
                    If .Rows.Count > 0 Then
                        For intDspRow = 0 To (.Rows.Count - 1)
                            If .Columns.Count > 1 Then
                                ctrlName.Items.Add(New ListItem(.Rows(intDspRow).Item(0), .Rows(intDspRow).Item(1)))
                            Else
                                ctrlName.Items.Add(New ListItem(.Rows(intDspRow).Item(0), .Rows(intDspRow).Item(0)))
                            End If
                        Next
                    End If
                End With
            End If
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(StrDrpValue, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(StrDrpValue, "String")).Selected = True
        Catch ex As Exception
            Throw
        End Try
    End Function
    '-----------------------------------------------------------------------------------------------
    '	Function : ProcRetKeyFldValFrmSes
    '	Purpose  : Retrieve Control Key Field values from parent Session Variable
    '                 It gets form values and sets them into controls
    '-----------------------------------------------------------------------------------------------

    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim lCounter As Integer
            Dim lCount As Integer
            Dim strKF() As String

            strKF = Split(KeyWords, StrSeperator)
            lCount = strKF.Length - 1
            For lCounter = 3 To lCount
                Select Case lCounter
                    Case Is = 3

                    Case Is = 4
                        TXTRefiID.Text = strKF(4).ToString()
                    Case Is = 5
                        TXTRefiInsti.Text = strKF(5).ToString()
                End Select
            Next



            If strKF.Length > 2 Then
                Select Case strKF(2)
                    Case Is = "C"
                        ToolTxt.Value = strKF(2)
                        Call FnToolbarActions("M", True)
                    Case Is = ""
                        ToolTxt.Value = "Z"
                        Call FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = strKF(2)
                        Call FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If


        Catch ex As Exception
            Throw
        End Try
    End Function
    '-----------------------------------------------------------------------------------------------
    '	Function :  FnAsgnSessionVar
    '	Purpose  : Assigns the required values to the Session Variables from the controls
    '-----------------------------------------------------------------------------------------------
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
    '-----------------------------------------------------------------------------------------------
    '	Function :  FnRetSessionVar
    '	Purpose  : Retrives the Session Variables values and assign it to the controls on the Form
    '-----------------------------------------------------------------------------------------------
    Public Function FnRetSessionVar()
        Try
            ToolTxt.Value = Session("ParentPgAction")
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch ex As Exception
            Throw
        End Try
    End Function


    '-----------------------------------------------------------------------------------------------
    '	Function :  FnSaveValues
    '	Purpose  : Save Values and Control Status based on the toolbar options Save, Save and Next etc.
    '-----------------------------------------------------------------------------------------------
    Public Function FnSaveValues() As Object
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetArr() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnSaveValues = strRetArr(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try

    End Function
    '-----------------------------------------------------------------------------------------------
    '	Function :  FnRetValues
    '	Purpose  : Retrieve Values and Control Status based on Toolbar Options like New,Draft, Undo,Close,Help etc
    '                 All Occurences where values are fetched from DB and displayed on the form 
    '-----------------------------------------------------------------------------------------------
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetArr() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnRetValues = strRetArr(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try

    End Function
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetArr() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetUnauthorised = strRetArr(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try

    End Function
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetArr() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetHistoryValues = strRetArr(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try

    End Function

    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetArr() As String = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnGetDraftValues = strRetArr(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try

    End Function

    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetArr() As String = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = strRetArr(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try

    End Function

    '-----------------------------------------------------------------------------------------------
    '	Function : FnInitDataset
    '	Purpose  : Initializes the Fields into the Dataset Table
    '-----------------------------------------------------------------------------------------------
    Public Function FnInitDataset()
        Try
            Dim objDR As DataRow
            Dim objDC As DataColumnCollection
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            'Values that user want to assign to Dataset
            dsFlds.Tables.Add("SAM_tREFI")
            objDR = dsFlds.Tables("SAM_tREFI").NewRow()
            dsFlds.Tables("SAM_tREFI").Rows.Add(objDR)
            objDC = dsFlds.Tables("SAM_tREFI").Columns
            With objDC
                .Add("DRefiID", System.Type.GetType("System.String"))
                .Add("RefiID", System.Type.GetType("System.String"))
                .Add("DPrdId", System.Type.GetType("System.String"))
                .Add("RefiInsti", System.Type.GetType("System.String"))
                .Add("Addr1", System.Type.GetType("System.String"))
                .Add("Addr2", System.Type.GetType("System.String"))
                .Add("Addr3", System.Type.GetType("System.String"))
                .Add("ContPersn", System.Type.GetType("System.String"))
                .Add("Email", System.Type.GetType("System.String"))
                .Add("EId", System.Type.GetType("System.String"))
                .Add("Mbl", System.Type.GetType("System.String"))
                .Add("TotDisb", System.Type.GetType("System.String"))
                .Add("TotOutstng", System.Type.GetType("System.String"))
                .Add("EAppliPrd", System.Type.GetType("System.String"))
                .Add("APrdDet_GrdXml", System.Type.GetType("System.String"))
                .Add("APrdDet_TotXml", System.Type.GetType("System.String"))
                .Add("APrdDet_DelRows", System.Type.GetType("System.String"))
                .Add("APrdDet_GridRecCnt", System.Type.GetType("System.Int32"))

            End With
            objDC = Nothing
            'User Values End

            'Control Table containing Operating Branch ID
            dsFlds.Tables.Add("TBLCONTROL")
            objDR = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(objDR)
            objDC = dsFlds.Tables("TBLCONTROL").Columns
            With objDC
                .Add("OprBrID", System.Type.GetType("System.String"))
            End With
            objDC = Nothing
            'Control Values End

            'Control Table for passing back Parameter values after successful transaction
            dsFlds.Tables.Add("TBLCONTROLDEF")
            objDR = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(objDR)
            objDC = dsFlds.Tables("TBLCONTROLDEF").Columns
            With objDC
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
            End With
            objDC = Nothing
            'Control Values End

            'Object Manger Table for passing backOM Task properties
            dsFlds.Tables.Add("TBLOMTASK")
            objDR = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(objDR)
            objDC = dsFlds.Tables("TBLOMTASK").Columns
            With objDC
                .Add("CTLID", System.Type.GetType("System.String"))
                .Add("ENABLE", System.Type.GetType("System.String"))
                .Add("VISIBLE", System.Type.GetType("System.String"))
                .Add("READONLY", System.Type.GetType("System.String"))
                .Add("ROWHIDE", System.Type.GetType("System.String"))
                .Add("CLEARCTL", System.Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", System.Type.GetType("System.String"))
            End With
            objDC = Nothing
            'Object Manager End
        Catch ex As Exception
            Throw
        End Try

    End Function

#End Region

End Class
