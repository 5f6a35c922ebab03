' Backs a page for other-bank account records. Checkbox values are mapped to and from "Y"/"N",
' task-group rows are turned into a client script, and key fields and the toolbar action move
' between Session, ViewState, the query string and the page controls. The save, fetch and delete
' routines share one sequence. Each refreshes dsFlds, stamps evDateTime and sends the dataset as
' XML through objOMan. The reply is then parsed back into dsFlds. FnInitDataset creates dsFlds
' with the tables and columns those routines and FnOMTaskGroupsProp read, so it must run before
' them.
#Region "NameSpace"
Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Web.HttpServerUtility
Imports TTTextBox.FRW
Imports TTText.FRW
Imports TTDate.FRW
Imports TTCurrency.FRW
Imports TTCombo.FRW
Imports TTRadioButton.FRW
Imports TTTextArea.FRW
Imports TTHidden.FRW
Imports TTButton.FRW
Imports TTMultipleTextBox.FRW
Imports TTLabel.FRW

Imports System.Math
Imports System.DateTime
Imports TTDateMask.FRW
Imports TTDateRange.FRW
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONO.OM_CustInfo

#End Region

Partial Public Class UL_Cus_OthBnkAcct_View
    Inherits System.Web.UI.Page

#Region " Page  Global Variable(s) "

#End Region

#Region " Page Specific Functions "
#Region " Control Fn "
    ''' <summary>
    ''' Checked is read late-bound, so any control exposing it works. A control without it raises a
    ''' late-binding error, which is rethrown unchanged.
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
    ''' Inverse of FnRtnBlnValue: only the value "Y" checks the control. Anything else, including ""
    ''' or Nothing, clears it.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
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
    ''' The type name is trimmed and compared case-insensitively. A DBNull becomes "" for "String"
    ''' and 0 for the four numeric names, and the result is returned as trimmed text. For example,
    ''' "ab" &amp; vbCrLf &amp; "cd " returns "abcd".
    ''' </summary>
    Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            Select Case UCase(Trim(StrType))
                Case UCase("String")
                    If IsDBNull(strValue) Then strValue = ""
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) Then strValue = 0
            End Select
            ' The CR/LF pair is removed first, then stray CR and LF characters, so no line break
            ' of any kind survives.
            strValue = Replace(strValue, Chr(13) & Chr(10), "") ''For New Line
            strValue = Replace(strValue, Chr(13), "") ''For Carriage Return
            strValue = Replace(strValue, Chr(10), "")
            Return Trim(strValue)
        Catch
            Throw
        End Try
    End Function
#End Region
    ''' <summary>
    ''' An absent CHILD value or "NO" gives False, and "YES" gives True. Any other value leaves
    ''' IsChildPage as it was, but it is still copied into ViewState.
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
    ''' Both Session keys are prefixed with the screen id taken from item 2 of the hidden
    ''' query-string value. Nothing happens unless both keys are set. When they are, evOprtnTag
    ''' takes the parent's toolbar action and the key fields are refilled from the CALLED string.
    ''' </summary>
    Private Function FnGetItAction()
        Try
            Dim ls_ScrId As String
            ls_ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(ls_ScrId & "PrntTlBarAXN") IsNot Nothing Then
                If Session(ls_ScrId & "CALLED") IsNot Nothing Then
                    FnChangeColValues("evOprtnTag", Session(ls_ScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(ls_ScrId & "CALLED"))
                End If
            End If

        Catch
            Throw
        End Try
    End Function

#Region "OM Tasks"

#Region "For TaskGroups"

    ''' <summary>
    ''' Emits one FnTaskGroupsProp call per TBLOMTASK row that has a control id. The flag values are
    ''' lower-cased, but the id keeps its case. For CTLID "TXTCusId", ENABLE "N" and VISIBLE "Y" the
    ''' line is FnTaskGroupsProp('TXTCusId','n','y','','',''). If no row has an id, the result stays
    ''' Nothing.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim intCnt, TmpMax As Integer
            Dim strScript, strCtlID, strEnable, strVisible, strReadonly, strRowHide, strClearCtl, strFocusToCtrl As String
            TmpMax = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            Dim dr As DataRow
            For intCnt = 0 To TmpMax
                dr = dsFlds.Tables("TBLOMTASK").Rows(intCnt)
                strCtlID = ""
                strCtlID = Trim(FnChkDBNull(dr.Item("CTLID"), "String"))
                strEnable = LCase(Trim(FnChkDBNull(dr.Item("ENABLE"), "String")))
                strVisible = LCase(Trim(FnChkDBNull(dr.Item("VISIBLE"), "String")))
                strReadonly = LCase(Trim(FnChkDBNull(dr.Item("READONLY"), "String")))
                strRowHide = LCase(Trim(FnChkDBNull(dr.Item("ROWHIDE"), "String")))
                strClearCtl = LCase(Trim(FnChkDBNull(dr.Item("CLEARCTL"), "String")))
                strFocusToCtrl = Trim(FnChkDBNull(dr.Item("FOCUSTOCTRL"), "String"))
                If strCtlID <> "" Then
                    strScript = strScript & "FnTaskGroupsProp('" & strCtlID & "','" & strEnable & "','" & strVisible & "','" & strReadonly & "','" & strRowHide & "','" & strClearCtl & "')" & vbCrLf
                    ' FOCUSTOCTRL is not passed into the script. It sets page focus directly, and
                    ' when several rows name one, ViewState keeps the last.
                    If strFocusToCtrl <> "" Then
                        Me.ViewState("FocusToCtrl") = strFocusToCtrl
                        SetFocus(strFocusToCtrl)
                    End If
                End If
                dr = Nothing
            Next
            Return strScript
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The script is saved in ViewState whichever branch runs. The branch only tells
    ''' ProcRegStartOMTask whether a startup script under the key "OMTask" is already registered. A
    ''' Nothing result counts as empty here, so nothing is registered.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim strOMTaskGroup As String
            strOMTaskGroup = FnOMTaskGroupsProp(dsFlds)
            If strOMTaskGroup <> "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    Me.ViewState("OMTaskGroup") = strOMTaskGroup
                    ProcRegStartOMTask(strOMTaskGroup, False)
                Else
                    Me.ViewState("OMTaskGroup") = strOMTaskGroup
                    ProcRegStartOMTask(strOMTaskGroup, True)
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Finds the DETAIL/Table element whose PageCtlName equals StrName and overwrites the text of
    ''' its first PageCtlCaption child. ResValue is returned only when that write happened. A
    ''' missing node, a missing caption child, or an empty or Nothing ResValue returns strCaptn
    ''' unchanged.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim objXmlNode As System.Xml.XmlNode
            Dim objXmlNodeList As System.Xml.XmlNodeList
            Dim blnUpdated As Boolean
            Dim StrNod As String

            blnUpdated = False
            If ResValue <> Nothing Then

                StrNod = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                objXmlNode = xmlDoc.SelectSingleNode(StrNod)
                If Not IsNothing(objXmlNode) Then
                    objXmlNodeList = objXmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If objXmlNodeList.Count > 0 Then
                        objXmlNodeList.Item(0).InnerText = ResValue
                        blnUpdated = True
                    End If
                End If

            End If
            If blnUpdated Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' evOMSessionValue holds comma-separated "name|value" pairs. For "A|1,B|2", Session("A")
    ''' becomes "1" and Session("B") becomes "2". Empty items, items without "|" and items with an
    ''' empty name are skipped. With "C|x|y" only "x" is stored.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            Dim strPrntSessVar() As String
            Dim cnt, i As Integer
            Dim strSessnVal() As String

            If FnRtnColValue("evOMSessionValue") <> "" Then
                strPrntSessVar = FnSplit(FnRtnColValue("evOMSessionValue"), ",")

                cnt = strPrntSessVar.Length - 1
                For i = 0 To cnt
                    If strPrntSessVar(i) <> "" Then
                        ReDim strSessnVal(2)
                        strSessnVal = FnSplit(strPrntSessVar(i), "|")
                        If strSessnVal(0) <> "" AndAlso strSessnVal.Length > 1 Then
                            Session(strSessnVal(0)) = strSessnVal(1)
                        End If
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Thin wrapper over the VB Split function. An empty Value yields one empty element, which is
    ''' why callers check for "" first.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " For Non-DB Controls(Label / Image etc.,) "


    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try

            Dim strCtl As String = CtlID

        Catch
            Throw
        End Try
    End Function

#End Region

#Region " For ToolBar / Speed Menu - ToolBar Create"

#End Region


#End Region

    ''' <summary>
    ''' Runs in two directions. Normally, a pending dynamic-toolbar change whose first "#" item
    ''' differs from the current action is parked in ViewState and the hidden field is cleared. From
    ''' the error path, the parked value goes back into the hidden field only when its first item
    ''' matches the current action. For example, "U#..." parked while the action was "M" returns
    ''' once the action is "U".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim strCtlValue() As String
            Dim strTmpCtlValue() As String
            If Not IsFrmErrMsg Then
                If HdnDynTlBrChange.Value <> "" Then

                    strCtlValue = Split(HdnDynTlBrChange.Value, "#")
                    If strCtlValue(0) <> ToolTxt.Value Then
                        Me.ViewState("DynTlBar") = HdnDynTlBrChange.Value

                        HdnDynTlBrChange.Value = ""
                    End If


                End If
            Else
                ' An unset ViewState entry compares equal to "" here, so the split is skipped.
                If Me.ViewState("DynTlBar") <> "" Then
                    strTmpCtlValue = Split(Me.ViewState("DynTlBar"), "#")
                    If strTmpCtlValue(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = Me.ViewState("DynTlBar")
                        Me.ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' KeyWords is split on StrSeperator. Item 2 holds the action, item 3 the branch id and item 4
    ''' the customer id. The textboxes read those fixed positions as the loop reaches the ColIndex
    ''' members.
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim StrKeyFldValAry() As String
            Dim Cnt, IntCnt As Integer

            StrKeyFldValAry = Split(KeyWords, StrSeperator)

            Cnt = StrKeyFldValAry.Length - 1
            For IntCnt = ColIndex.BrId To Cnt
                Select Case IntCnt
                    Case ColIndex.BrId
                        DirectCast(TXTBrId, TEXTBOX).Text = StrKeyFldValAry(3).ToString
                    Case ColIndex.CusId
                        DirectCast(TXTCusId, TEXTBOX).Text = StrKeyFldValAry(4).ToString

                End Select
            Next
            If StrKeyFldValAry.Length > 2 Then
                ' Action "C" is kept in ToolTxt but the toolbar is driven as "M", and an empty
                ' action becomes "Z". A string of fewer than three items also sets "Z", but it does not call
                ' FnToolbarActions.
                Select Case StrKeyFldValAry(2)
                    Case "C"
                        ToolTxt.Value = StrKeyFldValAry(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrKeyFldValAry(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The first character of the operation tag is stored as the parent page action. ViewState's
    ''' OprtnTagTemp is preferred and evOprtnTag is the fallback. "G" is stored as "N", so "GX"
    ''' gives "N" and "MQ" gives "M".
    ''' </summary>
    Public Function FnAsgnSessionVar()
        Try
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
    ''' <summary>
    ''' Reverses FnAsgnSessionVar and restores the key ids and the action from Session. The dataset
    ''' is refreshed before branching, because the branches act on the restored values.
    ''' </summary>
    Public Function FnRetSessionVar()
        Try
            Dim strMenuId As String
            DirectCast(TXTBrId, TEXTBOX).Text = Session("BrId")
            DirectCast(TXTCusId, TEXTBOX).Text = Session("CusId")
            ToolTxt.Value = Session("ParentPgAction")
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
            Select Case ToolTxt.Value
                Case "G"
                    FnGHUToolBarAction("G", False)
                ' "H" keeps both key and non-key field values, shows the non-key fields and
                ' enables the buttons. No toolbar action is run for it.
                Case "H"
                    Me.ViewState("ClrKeyFlds") = False
                    Me.ViewState("ClrNonKeyFlds") = False
                    FnShowNonKeyFlds(False, True)
                    FnEnableBtnCtls(True)
                ' The lookup key is the branch and customer id joined by "|", and the menu id is
                ' item 1 of the hidden query-string value. A first element of "-1" means the
                ' second element is the record's pk id. Otherwise the pk becomes "-1" and
                ' IsFromPostBack is flagged.
                Case "U"
                    Dim StrUnAuthId() As String
                    ReDim StrUnAuthId(2)
                    Dim UnAuthString As String
                    strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
                    UnAuthString = DirectCast(TXTBrId, TEXTBOX).Text & "|" & DirectCast(TXTCusId, TEXTBOX).Text
                    StrUnAuthId = FnGetUnAuthorizedId(strMenuId, UnAuthString)
                    If StrUnAuthId(0) = "-1" Then
                        HDN_HDU_PK_ID.Value = StrUnAuthId(1)
                    Else
                        HDN_HDU_PK_ID.Value = "-1"

                        Me.ViewState("IsFromPostBack") = True
                    End If
                    FnToolbarActions(ToolTxt.Value, True)
                Case Else
                    FnToolbarActions(ToolTxt.Value, True)
            End Select

        Catch
            Throw
        End Try
    End Function

#Region " User Defined Page Functions "
    ''' <summary>
    ''' Every data routine below follows the same order. The dataset is refreshed, evDateTime is
    ''' stamped, and ColnEntVar plus dsFlds are serialised to XML for objOMan together with
    ''' blnAllowOverride. Element 1 of the reply is parsed back into dsFlds, and element 0 is
    ''' returned as the status. Here the request goes to FnSetToDB.
    ''' </summary>
    Public Function FnSaveValues()
        Try

            Dim strSaveStatus() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strSaveStatus = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strSaveStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return strSaveStatus(0)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as FnSaveValues, but sent to FnFetchFrmDB.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            Dim RetStatus() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            RetStatus = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RetStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return RetStatus(0)

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same calls as FnRetValues. The request differs only by whatever page state the caller set
    ''' beforehand.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            Dim RetStatus() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            RetStatus = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RetStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return RetStatus(0)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same calls as FnRetValues. The caller's prior state decides which records come back.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            Dim RetStatus() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            RetStatus = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RetStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return RetStatus(0)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same calls as FnRetValues, relying on the caller's prior state to select draft data.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            Dim RetStatus() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            RetStatus = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(RetStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return RetStatus(0)

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same sequence, sent to FnDeleteFrmDB. The reply is still parsed back into dsFlds.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            Dim RetStatus() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            RetStatus = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)

            objXmlMsg.FuncGetXMLString(RetStatus(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            Return RetStatus(0)

        Catch
            Throw
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Replaces dsFlds with a new DataSet named DETAIL. Each table gets its single row before its
    ''' columns are added, so every field of that row starts as DBNull. This is why readers pass
    ''' values through FnChkDBNull.
    ''' </summary>
    Function FnInitDataset()
        Try
            Dim dr As DataRow
            Dim MyDc As DataColumnCollection

            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"

            dsFlds.Tables.Add("CUS_tCusMst")
            dr = dsFlds.Tables("CUS_tCusMst").NewRow
            dsFlds.Tables("CUS_tCusMst").Rows.Add(dr)
            With dsFlds.Tables("CUS_tCusMst")
                MyDc = dsFlds.Tables("CUS_tCusMst").Columns
                With MyDc
                    .Add("DBrId", Type.GetType("System.String"))
                    .Add("BrId", Type.GetType("System.String"))


                End With
            End With

            ' Holds the other-bank account fields, one record per dataset.
            dsFlds.Tables.Add("CUS_tOthBnkAcct")
            dr = dsFlds.Tables("CUS_tOthBnkAcct").NewRow
            dsFlds.Tables("CUS_tOthBnkAcct").Rows.Add(dr)
            With dsFlds.Tables("CUS_tOthBnkAcct")
                MyDc = dsFlds.Tables("CUS_tOthBnkAcct").Columns
                With MyDc
                    .Add("DCusId", Type.GetType("System.String"))
                    .Add("CusId", Type.GetType("System.String"))
                    .Add("BnkName", Type.GetType("System.String"))
                    .Add("BnkBranch", Type.GetType("System.String"))
                    .Add("StDate", Type.GetType("System.String"))
                    .Add("AcctType", Type.GetType("System.String"))
                    .Add("AcctNo", Type.GetType("System.String"))
                    .Add("PrimaryAcct", Type.GetType("System.String"))

                End With
            End With
            ' Address grid state kept as XML strings. Address_GridRecCnt is the only non-string
            ' column.
            dsFlds.Tables.Add("SAM_tAddDetl")
            dr = dsFlds.Tables("SAM_tAddDetl").NewRow
            dsFlds.Tables("SAM_tAddDetl").Rows.Add(dr)
            With dsFlds.Tables("SAM_tAddDetl")
                MyDc = dsFlds.Tables("SAM_tAddDetl").Columns
                With MyDc
                    .Add("Address_GrdXml", Type.GetType("System.String"))
                    .Add("Address_TotXml", Type.GetType("System.String"))
                    .Add("Address_DelRows", Type.GetType("System.String"))
                    .Add("Address_GridRecCnt", Type.GetType("System.Int32"))
                End With
            End With

            dsFlds.Tables.Add("TBLCONTROL")
            dr = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(dr)
            With dsFlds.Tables("TBLCONTROL")
                MyDc = dsFlds.Tables("TBLCONTROL").Columns
                With MyDc
                    .Add("OprBrID", Type.GetType("System.String"))
                End With
            End With

            ' HDU_PK_ID and DynTlBrChange share names with the HDN_HDU_PK_ID and HdnDynTlBrChange
            ' hidden fields used above.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            dr = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr)
            With dsFlds.Tables("TBLCONTROLDEF")
                MyDc = dsFlds.Tables("TBLCONTROLDEF").Columns
                With MyDc
                    .Add("HDU_PK_ID", Type.GetType("System.String"))
                    .Add("URL", Type.GetType("System.String"))
                    .Add("DynTlBrChange", Type.GetType("System.String"))

                End With
            End With

            ' The one starting row has a DBNull CTLID. FnOMTaskGroupsProp reads that as "" and
            ' emits no script for it.
            dsFlds.Tables.Add("TBLOMTASK")
            dr = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(dr)
            With dsFlds.Tables("TBLOMTASK")
                MyDc = dsFlds.Tables("TBLOMTASK").Columns
                With MyDc
                    .Add("CTLID", Type.GetType("System.String"))
                    .Add("ENABLE", Type.GetType("System.String"))
                    .Add("VISIBLE", Type.GetType("System.String"))
                    .Add("READONLY", Type.GetType("System.String"))
                    .Add("ROWHIDE", Type.GetType("System.String"))
                    .Add("CLEARCTL", Type.GetType("System.String"))
                    .Add("FOCUSTOCTRL", Type.GetType("System.String"))
                End With
            End With
        Catch
            Throw
        End Try
    End Function
#End Region
End Class
