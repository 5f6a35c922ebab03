' Serves a web page by reading named column values from ColnEntVar and turning an ERRMSG XML
' message in StrRtnErrMsg into a client-side message-box startup script. It also packs the MID,
' SCR, MPT and ACR query values into the pipe-separated hidden field HdnPageQryStrVal, builds
' task-group scripts from the TBLOMTASK table, and copies column or session values into Session,
' controls and the toolbar. State is shared through ViewState keys (ScrType, PreTBAction,
' DynTlBar, OMTaskGroup, StrRtnErrMsg), hidden fields and Session keys. FnInitScrSessions has to
' fill HdnPageQryStrVal before FnGetItAction reads the screen part from it.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Xml
Imports System.Web.Services
Imports System.Web.UI.HtmlControls
Imports System.Web.Script.Serialization
Imports System.Web.Configuration
Imports System.Security.Cryptography
Imports WELNONOFRW.FRW

Imports WELNONOFRW.FRW.AppContext
Imports System.Xml.Serialization

Partial Public Class UL_DirectorDetail_View
    Inherits System.Web.UI.Page



    ''' <summary>
    ''' Scans ColnEntVar in order and returns the INNERTEXT of the first entry whose NAME equals
    ''' ItemName. It returns "" when the array is Nothing or when no entry matches.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim FilledIndx As Integer
            Dim ColnIndx As Integer

            FnRtnColValue = ""

            ' Without this guard, UBound would throw on a Nothing array.
            If ColnEntVar IsNot Nothing Then
                FilledIndx = UBound(ColnEntVar)
                For ColnIndx = 0 To FilledIndx
                    If ColnEntVar(ColnIndx).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(ColnIndx).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Upper-cases each child name with XPath translate and also upper-cases MsgType, so tag case
    ''' does not matter. Only direct children of the root ERRMSG are counted. The root must be
    ''' ERRMSG, because otherwise XErrMsg is Nothing and the next call throws. The result stays
    ''' False when nothing matches.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XDoc As XmlDocument = New XmlDocument
            XDoc.LoadXml(StrXML)
            Dim XErrMsg As XmlNode = XDoc.SelectSingleNode("ERRMSG")
            ' For example, MsgType "process" becomes "PROCESS", and a child named <Process>
            ' translates to "PROCESS" and is counted.
            Dim MsgCnt As Integer = XErrMsg.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If MsgCnt > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the three settings through the ByRef parameters. BTNTYPE, DEFFOCUS and DEFEVENT must
    ''' all exist under ERRMSG/MSGBOXSET, since a missing one gives Nothing and .InnerText throws.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            With XDoc.SelectSingleNode("ERRMSG")
                With .Item("MSGBOXSET")
                    StrBtnType = .Item("BTNTYPE").InnerText
                    StrDefFocus = .Item("DEFFOCUS").InnerText
                    StrDefEvent = .Item("DEFEVENT").InnerText
                End With
            End With
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Parses StrRtnErrMsg, picks the button type, default focus and default event, then either
    ''' registers a FnDispMsg startup script or, for an empty "E" message, calls FnRetriveFromDs
    ''' instead.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim XErrMsg As XmlNode
            Dim StrScript As String
            Dim XDoc As XmlDocument = New XmlDocument
            XDoc.LoadXml(StrRtnErrMsg)
            XErrMsg = XDoc.SelectSingleNode("ERRMSG")
            Dim BtnType As String
            Dim DefFocus As String
            Dim DefEvent As String
            ' An explicit MSGBOXSET inside the message overrides the defaults chosen from the
            ' action code.
            If XErrMsg.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, BtnType, DefFocus, DefEvent)
            Else
                ' The listed codes get a single ok button. "C" and "A" get yes/no only when the
                ' message has a BRExceptions child. Any other code leaves the three settings
                ' unassigned.
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "E", "PB", "Z"
                        BtnType = "ok"
                        DefFocus = "ok"
                        DefEvent = "ok"
                    Case "C", "A"
                        ' Tag names match whatever case the message uses.
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            ' Appends the question to the existing MSGVALUE text. For example,
                            ' "Limit exceeded" becomes "Limit exceeded Do You Want to Continue? ".
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", " Do You Want to Continue? ")
                            BtnType = "yesno"
                            DefFocus = "yes"
                            DefEvent = "no"
                        Else
                            BtnType = "ok"
                            DefFocus = "ok"
                            DefEvent = "ok"
                        End If
                End Select
            End If

            ' Because this is And and not AndAlso, FnGetTagValue runs even when Action is not "E".
            ' On the "E" branch no script is registered and ViewState keeps its earlier message.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                ' Each value is JavaScript-string-encoded because it sits inside single-quoted
                ' literals. The SCRIPT element is closed only after any follow-up calls have been
                ' appended.
                StrScript = "<SCRIPT language='javascript'>" & _
                    "FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & HttpUtility.JavaScriptStringEncode(BtnType) & "', 'Alert',true,'" & HttpUtility.JavaScriptStringEncode(DefFocus) & "','" & HttpUtility.JavaScriptStringEncode(DefEvent) & "');"
                ' After a toolbar action that returns a Process message, the screen-type flag is
                ' chosen. ViewState ScrType wins when set; otherwise the flag is "Y" when
                ' blnHasChildPage is set and "N" when it is not. The flag goes both to HdnScrType
                ' and to FnAfterTBaction.
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    Dim aScr As String
                    If ViewState("ScrType") <> Nothing Then
                        aScr = ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            aScr = "Y"
                        Else
                            aScr = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(aScr)
                    StrScript = StrScript & "FnAfterTBaction('" & HttpUtility.JavaScriptStringEncode(Trim(aScr)) & "');"
                Else
                    ' For a Validations message, ToolTxt is restored to the action saved in
                    ' ViewState PreTBAction, and the toolbar is rebuilt on the client with the
                    ' same flag.
                    If FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                        ToolTxt.Value = ViewState("PreTBAction")
                        Dim aScr As String
                        If ViewState("ScrType") <> Nothing Then
                            aScr = ViewState("ScrType")
                        Else
                            If blnHasChildPage = True Then
                                aScr = "Y"
                            Else
                                aScr = "N"
                            End If
                        End If
                        HdnScrType.Value = Trim(aScr)
                        StrScript = StrScript & "objTB.Build('" & HttpUtility.JavaScriptStringEncode(Trim(aScr)) & "');" & "objTB.fnChangeTBBtn('" & HttpUtility.JavaScriptStringEncode(Trim(aScr)) & "');"
                    End If
                End If
                StrScript = StrScript & "</SCRIPT>"
                ' The key is "ErrorMsg", so only the first registration with that key in a request
                ' takes effect.
                RegisterStartupScript("ErrorMsg", StrScript)
                ' Kept in ViewState so the message is available on later postbacks.
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Writes to the first element named TagName anywhere in the document. The new content is
    ''' always the current MSGVALUE inner XML followed by value, whatever TagName is. Because it is
    ''' assigned through InnerXml, the result is parsed as markup. A missing tag leaves XmlTagValue
    ''' as Nothing, and the assignment throws.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim xmldoc As New XmlDocument
            xmldoc.LoadXml(XMLStr)
            Dim XmlTagValue As XmlElement = CType(xmldoc.GetElementsByTagName(TagName).Item(0), XmlElement)
            XmlTagValue.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            Return xmldoc.InnerXml
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the inner XML, markup included, of the first element with that name at any depth, or
    ''' "" when there is none. The string is parsed again on every call.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XDoc As XmlDocument = New XmlDocument
            XDoc.LoadXml(Str)
            Dim XmlNList As XmlNodeList = XDoc.GetElementsByTagName(TagName)
            If XmlNList.Count > 0 Then
                FnGetTagValue = XmlNList(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Value holds pipe-separated parts and the position is 1-based. For "10|S1|p|R", position 2
    ''' gives "S1", while position 5 gives "" because there are only four parts. The Split result
    ''' replaces the four-slot array, so that declared size does not limit the number of parts.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, _
                                        ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrSplit(4) As String
            StrSplit = Split(Value, "|")
            If StrSplit.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = StrSplit(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Reads UNQID from Session and returns whatever objUIFunctions gives back for that id, menu
    ''' and key fields.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim strArrUnAuthKeys(2) As String
            Dim strUnqId As String = Session("UNQID")
            strArrUnAuthKeys = objUIFunctions.FnGetUnAuthorizedId(strUnqId, MenuId, KeyFields)
            FnGetUnAuthorizedId = strArrUnAuthKeys
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal as MID|SCR|MPT|ACR. Each part comes from the query string when it
    ''' is non-empty; otherwise it comes from the same position of the previous hidden value, which
    ''' StrTempVal holds before the field is overwritten. For example, a previous value "10|S1|p|R"
    ''' with only SCR=S2 in the query becomes "10|S2|p|R".
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            Dim StrTempVal As String = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrTempVal, 1) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrTempVal, 2) & "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrTempVal, 3) & "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value &= Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value &= FnRetPageHdnVal(StrTempVal, 4)
            End If
            ' A non-empty fourth part is also copied to HdnStrTag; an empty one leaves HdnStrTag
            ' as it was.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Ctrl is late-bound, so any object with a Checked property works. A checked control gives "Y"
    ''' and an unchecked one gives "N".
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl) As String
        Try
            If Ctrl.Checked = True Then
                FnRtnBlnValue = "Y"
            Else
                FnRtnBlnValue = "N"
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Only an exact "Y" checks the control. Values such as "y", "" or Nothing uncheck it.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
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

    ''' <summary>
    ''' Maps DBNull to "" for String and to 0 for the numeric types. The value then comes back as a
    ''' trimmed string without line breaks, so a numeric null returns "0", and "AB" &amp; vbCrLf
    ''' &amp; "C " returns "ABC".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)
        Try
            StrType = UCase(Trim(StrType))
            Select Case StrType
                Case UCase("String")
                    If IsDBNull(strValue) = True Then
                        strValue = ""
                    End If
                Case UCase("Int16"), UCase("Int32"), UCase("Int64"), UCase("Double")
                    If IsDBNull(strValue) = True Then
                        strValue = 0
                    End If
            End Select
            ' vbCrLf pairs are removed before lone CR and LF characters.
            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")
            Return Trim(strValue)
        Catch ex As Exception
            Throw
        End Try
    End Function

    'For Checking Child Page
    Private Function FnVerifyChildPage()
        ' An absent CHILD parameter means not a child page, and YES or NO set the flag. Any other
        ' value leaves IsChildPage as it was before it is saved to ViewState.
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
        Catch ex As Exception
            Throw
        End Try
    End Function

    'Added for Header Tools Action
    Private Function FnGetItAction()
        ' The screen id, part 2 of HdnPageQryStrVal, prefixes the Session keys. Both the
        ' PrntTlBarAXN key and the CALLED key must be set before the stored action and key string
        ' are applied.
        Try
            Dim StrTemp As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrTemp & "PrntTlBarAXN") IsNot Nothing Then
                If Session(StrTemp & "CALLED") IsNot Nothing Then
                    FnChangeColValues("evOprtnTag", Session(StrTemp & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrTemp & "CALLED"))
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    'To Store the OMTask groups that are preferences

    'ComputeTaskGrps
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        ' Builds one FnTaskGroupsProp(...) line per TBLOMTASK row with a non-empty CTLID. The
        ' flags are lower-cased, and rows with an empty CTLID are skipped along with their
        ' FOCUSTOCTRL. For example, CTLID "txtA", ENABLE "True", VISIBLE "Y" and other fields
        ' empty give FnTaskGroupsProp('txtA','true','y','','',''). When several rows name a focus
        ' target, the last one stays in ViewState FocusToCtrl. With no qualifying rows, Nothing is
        ' returned.
        Try
            Dim OMTaskGrp As String
            Dim ctlID As String
            Dim Enable As String
            Dim ReadOnlyVal As String
            Dim VisibleVal As String
            Dim rowHideVal As String
            Dim clearCtlVal As String
            Dim focusToCtrlVal As String
            Dim DRow As DataRow

            For i As Integer = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                DRow = dsFlds.Tables("TBLOMTASK").Rows(i)
                ctlID = ""

                ctlID = Trim(FnChkDBNull(DRow("CTLID"), "String"))
                Enable = LCase(Trim(FnChkDBNull(DRow("ENABLE"), "String")))
                VisibleVal = LCase(Trim(FnChkDBNull(DRow("VISIBLE"), "String")))
                ReadOnlyVal = LCase(Trim(FnChkDBNull(DRow("READONLY"), "String")))
                rowHideVal = LCase(Trim(FnChkDBNull(DRow("ROWHIDE"), "String")))
                clearCtlVal = LCase(Trim(FnChkDBNull(DRow("CLEARCTL"), "String")))
                focusToCtrlVal = Trim(FnChkDBNull(DRow("FOCUSTOCTRL"), "String"))
                If ctlID <> "" Then
                    OMTaskGrp &= "FnTaskGroupsProp('" & ctlID & "','" & Enable & "','" & VisibleVal & "','" & ReadOnlyVal & "','" & rowHideVal & "','" & clearCtlVal & "')" & ControlChars.NewLine & ""
                    If focusToCtrlVal <> "" Then
                        ViewState("FocusToCtrl") = focusToCtrlVal
                        SetFocus(focusToCtrlVal)
                    End If
                End If
                DRow = Nothing
            Next

            Return OMTaskGrp

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' A Nothing or empty script string compares equal to "", so nothing is stored or registered in
    ''' that case. Otherwise the script is saved in ViewState OMTaskGroup. ProcRegStartOMTask is
    ''' then told whether a startup script keyed OMTask is already registered in this request.
    ''' </summary>
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            Dim OMGroupProp As String
            OMGroupProp = FnOMTaskGroupsProp(dsFlds)
            If OMGroupProp <> "" Then
                If Not (IsStartupScriptRegistered("OMTask")) Then
                    ViewState("OMTaskGroup") = OMGroupProp
                    ProcRegStartOMTask(OMGroupProp, False)
                Else
                    ViewState("OMTaskGroup") = OMGroupProp
                    ProcRegStartOMTask(OMGroupProp, True)
                End If

            End If

        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Finds the DETAIL/Table row whose PageCtlName equals StrName and writes ResValue into its
    ''' first PageCtlCaption, changing xmlDoc in place. An empty ResValue equals Nothing in VB, so
    ''' it is never written. The result is ResValue when a caption was written and strCaptn
    ''' otherwise.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Try
            Dim ElemName As String
            Dim NList As XmlNodeList
            Dim RetNode As XmlNode
            Dim blnCaptionFound As Boolean = False

            If ResValue <> Nothing Then
                ElemName = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                RetNode = xmlDoc.SelectSingleNode(ElemName)
                If Not IsNothing(RetNode) Then
                    NList = RetNode.ParentNode().SelectNodes("PageCtlCaption")
                    If NList.Count > 0 Then
                        NList.Item(0).InnerText = ResValue
                        blnCaptionFound = True
                    End If
                End If
            End If
            If blnCaptionFound Then
                Return ResValue
            Else
                Return strCaptn
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' evOMSessionValue holds comma-separated name|value pairs. For example, "A|1,B|2" sets
    ''' Session("A") to "1" and Session("B") to "2". Entries without a pipe or with an empty name
    ''' are ignored, and in "C|x|y" only "x" is stored.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Try
            If FnRtnColValue("evOMSessionValue") <> "" Then
                Dim StrSsns() As String
                Dim intICount As Integer
                Dim TempStr() As String
                StrSsns = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                For intICount = 0 To StrSsns.Length - 1
                    If StrSsns(intICount) <> "" Then
                        TempStr = New String(2) {}
                        TempStr = FnSplit(StrSsns(intICount), "|")
                        If TempStr(0) <> "" AndAlso TempStr.Length > 1 Then
                            Session(TempStr(0)) = TempStr(1)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Uses VB Split, so an empty Value gives a single empty element rather than an empty array.
    ''' </summary>
    Private Function FnSplit(ByVal Value As String, ByVal Splitter As String) As String()
        Try
            Dim StrSplit() As String
            StrSplit = Split(Value, Splitter)
            Return StrSplit
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            Select Case CtlID
            End Select
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' HdnDynTlBrChange holds a '#'-separated value whose first part is compared with the current
    ''' ToolTxt action. On a normal call, a value whose first part differs is parked in ViewState
    ''' DynTlBar and the field is cleared. On the error-message path, a parked value whose first
    ''' part matches ToolTxt is moved back to the field and cleared from ViewState.
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try

            Dim ArrTlBar() As String
            Dim ArrAction() As String

            If IsFrmErrMsg = False Then
                If Not HdnDynTlBrChange.Value = "" Then
                    ArrTlBar = Split(HdnDynTlBrChange.Value, "#")
                    If Not ArrTlBar(0) = ToolTxt.Value Then
                        ViewState("DynTlBar") = HdnDynTlBrChange.Value
                        HdnDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    ArrAction = Split(ViewState("DynTlBar"), "#")
                    If ArrAction(0) = ToolTxt.Value Then
                        HdnDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Converts the XML to a DataSet through objTdll, then sets every column of the first table to
    ''' element mapping. GetXml on the owning DataSet then writes those columns as child elements
    ''' rather than attributes. Blank input returns "".
    ''' </summary>
    Private Function FnChangeAttrib(ByVal HdnCtlXml As String) As String
        Try
            If Not Trim(HdnCtlXml) = "" Then
                Dim dsAttr As New DataSet()
                dsAttr = objTdll.FnXMLToDS(HdnCtlXml, "")
                For Each DC As DataColumn In dsAttr.Tables(0).Columns
                    DC.ColumnMapping = MappingType.Element
                Next
                HdnCtlXml = dsAttr.Tables(0).DataSet.GetXml()
            Else
                HdnCtlXml = ""

            End If
            Return HdnCtlXml
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Parts 3 and 4 of the StrSeperator-split key string go to TXTBrID and TXTCusID. A missing
    ''' part leaves its textbox unchanged, and parts beyond 4 are ignored. For parts x, y, C, BR1,
    ''' CU9, TXTBrID gets "BR1", TXTCusID gets "CU9" and ToolTxt keeps "C".
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Try
            Dim StrKeyVals() As String
            Dim intIndx As Integer
            StrKeyVals = Split(KeyWords, StrSeperator)
            For intIndx = 3 To StrKeyVals.Length - 1
                Select Case intIndx
                    Case 3
                        CType(TXTBrID, TextBox).Text = StrKeyVals(3).ToString()
                    Case 4
                        CType(TXTCusID, TextBox).Text = StrKeyVals(4).ToString()
                End Select
            Next
            ' Part 2 picks the toolbar action: "C" keeps "C" in the toolbar but runs "M", an empty
            ' part runs "Z", and any other code runs as given. With fewer than three parts the toolbar is
            ' set to "Z" and no action runs.
            If StrKeyVals.Length > 2 Then
                Select Case StrKeyVals(2)
                    Case "C"
                        ToolTxt.Value = StrKeyVals(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrKeyVals(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ToolTxt.Value = "Z"
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
