' Code-behind helpers for an investment master entry page. FnInitScrSessions keeps the MID, SCR,
' MPT and ACR values in HdnPageQryStrVal as a pipe-separated string, so they survive postbacks
' that carry no query string. Other pages are reached through Session: keys prefixed with the SCR
' field carry the parent toolbar action, FnAsgnSessionVar and FnRetSessionVar pass the action code
' between pages, and FnAssgnSessValFrmOM unpacks name|value pairs. The save, fetch and delete
' methods share one order: FnAssignToDataset, stamp evDateTime, serialise ColnEntVar and dsFlds,
' call objOMan, parse the reply back, then FnExecuteTask(False).
#Region "NameSpace"
Imports System.Xml
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTDeveloper
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports TTDateWeb
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports WELNONO.OM_CustInfo
Imports DAL_CustInfo
Imports System.Xml.XPath
Imports System.Web.Script.Serialization
#End Region

Partial Public Class UL_MasterEntryForInvestment_View
    Inherits System.Web.UI.Page

#Region "Global Variables"

#End Region

#Region "Function To Initialize Page Query String Values"
    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal as MID|SCR|MPT|ACR. Each field comes from the query string when it
    ''' is non-empty, otherwise from the same position (1 to 4) of the previous hidden value.
    ''' Example: ?MID=5&amp;SCR=INV&amp;MPT=A&amp;ACR=X gives "5|INV|A|X", and HdnStrTag becomes
    ''' "X".
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            Dim StrHdnPageQryStrVal As String

            ' The old value is kept before the hidden field is overwritten, because every fallback
            ' below reads from it and the field itself is half rebuilt by then.
            StrHdnPageQryStrVal = HdnPageQryStrVal.Value()

            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value() = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value() = FnRetPageHdnVal(StrHdnPageQryStrVal, 1) & "|"
            End If

            If Not Request.QueryString("SCR") = "" Then
                HdnPageQryStrVal.Value() += Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value() += FnRetPageHdnVal(StrHdnPageQryStrVal, 2) & "|"
            End If


            If Not Request.QueryString("MPT") = "" Then
                HdnPageQryStrVal.Value() += Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value() += FnRetPageHdnVal(StrHdnPageQryStrVal, 3) & "|"
            End If


            If Not Request.QueryString("ACR") = "" Then
                ' The last field gets no trailing pipe, so the string always has exactly four
                ' fields.
                HdnPageQryStrVal.Value() += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value() += FnRetPageHdnVal(StrHdnPageQryStrVal, 4)
            End If

            ' HdnStrTag changes only when the fourth field is non-empty; otherwise it keeps its
            ' earlier value.
            If Not FnRetPageHdnVal(HdnPageQryStrVal.Value(), 4) = "" Then HdnStrTag.Value() = FnRetPageHdnVal(HdnPageQryStrVal.Value(), 4)

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "User Defined Functions - Control Checked Value"
    ''' <summary>
    ''' Reads Checked through late binding, so any control with a Checked property works. An object
    ''' without one raises a runtime error, which is rethrown. Returns "Y" or "N", the flag form
    ''' this page stores.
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
#End Region

#Region "User Defined Functions - CheckBox Checked Property Setting"
    ''' <summary>
    ''' The inverse of FnRtnBlnValue: only "Y" checks the control, and any other value, including an
    ''' empty string, unchecks it.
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
#End Region

#Region "Function To Handling Database Null and Specifying a Default value"
    ''' <summary>
    ''' The type name is trimmed and upper-cased, so "string" and " String " match. DBNull becomes
    ''' "" for String and 0 for the four numeric names. The value is then turned into a string with
    ''' every CR and LF removed and outer spaces trimmed, so " ab\r\ncd " returns "abcd".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try

            StrType = UCase(Trim(StrType))

            If StrType = UCase("String") Then
                If IsDBNull(strValue) Then strValue = ""
            ElseIf StrType = UCase("Int16") Or StrType = UCase("Int32") Or StrType = UCase("Int64") Or StrType = UCase("Double") Then
                If IsDBNull(strValue) Then strValue = 0
            End If

            strValue = Replace(CStr(strValue), vbCrLf, "")
            strValue = Replace(CStr(strValue), vbCr, "")
            strValue = Replace(CStr(strValue), vbLf, "")

            FnChkDBNull = Trim(strValue)

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function To Verify it is Child Page"
    ''' <summary>
    ''' A missing CHILD parameter means not a child page, and "YES" or "NO" set the flag. Any other
    ''' value leaves IsChildPage as it was. The result is kept in ViewState for later postbacks.
    ''' </summary>
    Private Function FnVerifyChildPage()

        Try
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
#End Region


#Region "Function To Execute The Action"
    ''' <summary>
    ''' Session keys are prefixed with the SCR field, so each screen reads only its own entries.
    ''' Nothing happens unless both PrntTlBarAXN and CALLED exist. The parent's toolbar action then
    ''' becomes evOprtnTag, and the CALLED key string drives ProcRetKeyFldValFrmSes.
    ''' </summary>
    Private Function FnGetItAction()

        Try
            Dim StrHdnPageQryStrVal As String

            StrHdnPageQryStrVal = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not Session(StrHdnPageQryStrVal & "PrntTlBarAXN") Is Nothing Then
                If Not Session(StrHdnPageQryStrVal & "CALLED") Is Nothing Then
                    FnChangeColValues("evOprtnTag", Session(StrHdnPageQryStrVal & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrHdnPageQryStrVal & "CALLED"))
                End If
            End If

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "User Defined Functions - OMTaskGroupsProp"
    ''' <summary>
    ''' Builds one client call per TBLOMTASK row with a non-empty CTLID, each ending in CRLF. The
    ''' flags are lower-cased and FOCUSTOCTRL keeps its case. For example, CTLID=TxtAmt,
    ''' ENABLE=TRUE, VISIBLE=True gives FnTaskGroupsProp('TxtAmt','true','true',...). Where several
    ''' rows name a focus control, the last one wins. The DataSet must contain a TBLOMTASK table.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String

        Try
            Dim StrTaskGroups As String

            For intCnt As Integer = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(intCnt)
                    Dim strCtlID, strEnable, strVisible, strReadOnly, ClearCtl, FocusToCtrl, strRowHide As String
                    strCtlID = ""
                    strCtlID = Trim(FnChkDBNull(.Item("CTLID"), "String"))
                    strEnable = LCase(Trim(FnChkDBNull(.Item("ENABLE"), "String")))
                    strVisible = LCase(Trim(FnChkDBNull(.Item("VISIBLE"), "String")))
                    strReadOnly = LCase(Trim(FnChkDBNull(.Item("READONLY"), "String")))
                    strRowHide = LCase(Trim(FnChkDBNull(.Item("ROWHIDE"), "String")))
                    ClearCtl = LCase(Trim(FnChkDBNull(.Item("CLEARCTL"), "String")))
                    FocusToCtrl = Trim(FnChkDBNull(.Item("FOCUSTOCTRL"), "String"))

                    If Not strCtlID = "" Then
                        StrTaskGroups = StrTaskGroups & "FnTaskGroupsProp('" & strCtlID & "','" & strEnable & "','" & strVisible & "','" & strReadOnly & "','" & strRowHide & "','" & ClearCtl & "')" & vbCrLf

                        If Not FocusToCtrl = "" Then ViewState("FocusToCtrl") = FocusToCtrl
                    End If
                End With
            Next
            Return StrTaskGroups
        Catch
            Throw
        End Try

    End Function


#End Region

#Region "User Defined Functions - OMTaskGroupsProp"
    ''' <summary>
    ''' An empty script, including the Nothing returned when there are no rows, skips everything.
    ''' Otherwise the script is saved in ViewState, and ProcRegStartOMTask is told whether an
    ''' "OMTask" startup script is already registered.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try

            Dim StrOMTaskGroup As String = FnOMTaskGroupsProp(dsFlds)
            If Not StrOMTaskGroup = "" Then
                If IsStartupScriptRegistered("OMTask") = False Then
                    ViewState("OMTaskGroup") = StrOMTaskGroup
                    ProcRegStartOMTask(StrOMTaskGroup, False)
                Else
                    ViewState("OMTaskGroup") = StrOMTaskGroup
                    ProcRegStartOMTask(StrOMTaskGroup, True)
                End If

                ' ViewState persists, so a focus target set on an earlier request is applied again
                ' when no current row names one.
                If Not ViewState("FocusToCtrl") = Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If

            End If
        Catch
            Throw
        End Try
    End Function


#End Region

#Region " Function To Assign Form Captions "
    ''' <summary>
    ''' Finds the DETAIL/Table entry whose PageCtlName equals StrName and writes ResValue into its
    ''' first PageCtlCaption, changing xmlDoc in place. Returns ResValue when it is written, else
    ''' strCaptn. Example: StrName "LblAmt" with a matching entry and ResValue "Amount" returns
    ''' "Amount".
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim blnCapFound As Boolean = False
            Dim NodLst As System.Xml.XmlNodeList = Nothing
            Dim NODE As System.Xml.XmlNode = Nothing
            Dim STRingPath As String
            ' VB compares Nothing as an empty string, so both a Nothing and an empty ResValue skip
            ' the lookup.
            If Not ResValue = Nothing Then
                STRingPath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"

                NODE = xmlDoc.SelectSingleNode(STRingPath)

                If Not IsNothing(NODE) Then
                    NodLst = NODE.ParentNode.SelectNodes("PageCtlCaption")
                    If NodLst.Count > 0 Then
                        NodLst.Item(0).InnerText = ResValue
                        blnCapFound = True
                    End If

                End If

            End If

            If blnCapFound = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function To Assing Values from Session which Passed to This Fields from Other Page"
    ''' <summary>
    ''' evOMSessionValue holds comma-separated name|value pairs. "CustId|42,Branch|7" sets
    ''' Session("CustId")="42" and Session("Branch")="7". Entries without a pipe or with an empty
    ''' name are skipped, and only the first two parts of an entry are used.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            Dim strSessArr(), strVarValArr() As String
            If Not FnRtnColValue("evOMSessionValue") = "" Then
                strSessArr = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For intCounter As Integer = 0 To strSessArr.Length - 1
                    If Not strSessArr(intCounter) = "" Then
                        ReDim strVarValArr(2)
                        strVarValArr = FnSplit(strSessArr(intCounter), "|")
                        'strVarValArr(0)='VarName',strVarValArr(1)='VarValue'
                        If Not strVarValArr(0) = "" AndAlso strVarValArr.Length > 1 Then Session(strVarValArr(0)) = strVarValArr(1)
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function To Split "
    ''' <summary>
    ''' A thin wrapper over VB Split. An empty input returns a one-element array holding "", which
    ''' is why callers check each element.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Return Split(Value, Splitter)
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function To Write Client Script for the Controls which required Client Validation And Tasks"
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
                Case Else

            End Select
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function to Watch out for modifiction is done.If Modification is Done then it will give a warning"

    ''' <summary>
    ''' HdnDynTlBrChange holds a '#'-separated string whose first field is a toolbar action code. On
    ''' a normal pass, a value whose code differs from ToolTxt is moved into ViewState and the field
    ''' is cleared. On an error pass, the stored value is restored only when its code equals
    ''' ToolTxt. Example: "M#x" with ToolTxt "S" is stored, and an error pass with ToolTxt "M" puts
    ''' it back.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)

        Try
            DIM Strval() as String
            DIM arrValu() as String
            If IsFrmErrMsg = False Then 

            	If NOT HdnDynTlBrChange.value = "" Then
            		StrVal = Split(HdnDynTlBrChange.value,"#")
            		If Not StrVal(0) = ToolTxt.Value Then
            			ViewState("DynTlBar") = HdnDynTlBrChange.value
            			HdnDynTlBrChange.value = ""
            		End If
            	End If	
            Else
            	' A missing ViewState entry compares equal to "", so there is nothing to restore.
            	If NOT ViewState("DynTlBar") = "" Then
            		arrValu = Split(ViewState("DynTlBar"),"#")	
            		If arrValu(0) = ToolTxt.Value Then
            			HdnDynTlBrChange.value = ViewState("DynTlBar")
            			ViewState("DynTlBar") = ""
            		End If
            	End If
            End If

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "User Defined Functions - XML Atrributes Change"

    ''' <summary>
    ''' Loads the XML into a DataSet through objTdll and sets every column of the first table to
    ''' element mapping. GetXml then writes those values as child elements. Blank input returns "".
    ''' Other tables keep their mappings.
    ''' </summary>
    Private Function FnChangeAttrib(ByVal HdnCtlXml As String) As String
        Try
            If Not Trim(HdnCtlXml) = "" Then
                Dim objDS As New DataSet
                Dim objCustCol As DataColumn
                objDS = objTdll.FnXMLToDS(HdnCtlXml, "")
                For Each objCustCol In objDS.Tables(0).Columns
                    objCustCol.ColumnMapping = MappingType.Element
                Next
                HdnCtlXml = objDS.Tables(0).DataSet.GetXml
            Else
                HdnCtlXml = ""
            End If

            Return HdnCtlXml
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same steps as FnChangeAttrib.
    ''' </summary>
    Private Function FnChangeAttribute(ByVal HdnCtlXml As String) As String
        Try
            If Not Trim(HdnCtlXml) = "" Then
                Dim objDS As New DataSet
                Dim objCustCol As DataColumn
                objDS = objTdll.FnXMLToDS(HdnCtlXml, "")
                For Each objCustCol In objDS.Tables(0).Columns
                    objCustCol.ColumnMapping = MappingType.Element
                Next
                HdnCtlXml = objDS.Tables(0).DataSet.GetXml
            Else
                HdnCtlXml = ""
            End If

            Return HdnCtlXml
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function To Return Value From Session "

    ''' <summary>
    ''' The key string is split on StrSeperator, and its third field is the toolbar action. "C"
    ''' stores "C" but runs the "M" action. An empty field becomes "Z" in both places, and any other
    ''' code is stored and run as is. With fewer than three fields ToolTxt is set to "Z" and no
    ''' toolbar action runs.
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)

        Try
            Dim intcntr As Integer
            Dim Values() As String

            Values = Split(KeyWords, StrSeperator)


            For intcntr = 3 To Values.Length - 1


            Next


            If Values.Length() > 2 Then

                Dim StrToolVal As String
                StrToolVal = Values(2)

                Select Case StrToolVal
                    Case "C"
                        ToolTxt.Value = Values(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = Values(2)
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

#Region "Function To Assign and Retrieval to Portal"

    ''' <summary>
    ''' Publishes the first character of the operation tag for the next page, preferring
    ''' ViewState("OprtnTagTemp") over the evOprtnTag column. A "G" code is sent as "N", so "GX"
    ''' gives "N" and "M1" gives "M".
    ''' </summary>
    Public Function FnAsgnSessionVar()
        Try
            If Not ViewState("OprtnTagTemp") = Nothing Then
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

    ''' <summary>
    ''' Screen type "V" forces view mode; otherwise the parent's action comes back from Session.
    ''' ToolTxt is set first, so evOprtnTag and the dataset receive the same code.
    ''' </summary>
    Public Function FnRetSessionVar()
        Try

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

#End Region

#Region "Function to Save the Record"
    ''' <summary>
    ''' evDateTime is set after FnAssignToDataset and before serialisation, so the request carries
    ''' the time of this call. strResults(0) is the returned result and strResults(1) is the reply
    ''' XML, parsed back into ColnEntVar and dsFlds before FnExecuteTask runs. The reply must have
    ''' at least two elements.
    ''' </summary>
    Public Function FnSaveValues()

        Try
            
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat))

            Dim strResults() As String
            strResults = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strResults(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnSaveValues = strResults(0)

            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
#End Region


#Region "Function to Retrieve the Data"

    ''' <summary>
    ''' Same order as FnSaveValues, but uses FnFetchFrmDB.
    ''' </summary>
    Public Function FnRetValues() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat))

            Dim strResults() As String
            strResults = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strResults(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnRetValues = strResults(0)

            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function


#End Region

#Region "Function to Return UnAuthorised"
    ''' <summary>
    ''' The FnFetchFrmDB call matches FnRetValues exactly, so which records come back depends on the
    ''' values already in ColnEntVar and dsFlds.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Try
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat))

            Dim strResults() As String
            strResults = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strResults(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnGetUnauthorised = strResults(0)

            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function to GET History Records"

    ''' <summary>
    ''' Same fetch sequence as FnRetValues; only the state prepared beforehand tells history apart
    ''' from other fetches.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Try
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat))

            Dim strResults() As String
            strResults = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strResults(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnGetHistoryValues = strResults(0)

            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function to GET Draft Values"

    ''' <summary>
    ''' Same fetch sequence again; draft records are chosen only by the values already in the
    ''' collection and dataset.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Try
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat))

            Dim strResults() As String
            strResults = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strResults(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnGetDraftValues = strResults(0)

            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function to Delete the Data"

    ''' <summary>
    ''' Same order as FnSaveValues but calls FnDeleteFrmDB. The reply is still parsed back into
    ''' dsFlds, so FnExecuteTask sees the post-delete values.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat))

            Dim strResults() As String
            strResults = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strResults(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnDeleteValues = strResults(0)

            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
#End Region

End Class
