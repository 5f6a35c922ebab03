' Helpers for the page: they build and register the client-side message box script from the XML
' held in StrRtnErrMsg, read and rewrite XML tags, and keep a four-part pipe-separated value in
' HdnPageQryStrVal across postbacks. They also convert checkboxes and database values, turn
' task-group rows into script calls, fill a dropdown from a list service, and restore key fields
' and the toolbar action from a separated key string. Shared state lives in ViewState keys
' (StrRtnErrMsg, ScrType, DynTlBar, OMTaskGroup, FocusToCtrl, IsChildPage), in Session and in
' hidden fields such as ToolTxt and HdnScrType. FnInitScrSessions has to fill HdnPageQryStrVal
' before FnGetItAction runs, because FnGetItAction builds its session keys from the second part of
' that value.
Imports System.Data
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Web.Services
Imports TTtext.FRW
Imports WELNONOFRW.FRW
Imports DAL_CustInfo
Imports OM_CustInfo
Partial Public Class UL_FAM_Vehinsur
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Picks the button type, default focus and default event either from a MSGBOXSET node via
    ''' FnMsgBoxSettings or from the Action code, then registers a FnDispMsg startup script.
    ''' StrRtnErrMsg must be XML with an ERRMSG root; otherwise SelectSingleNode returns Nothing and
    ''' the Count check throws. An Action code not listed below leaves the three strings as Nothing,
    ''' and they go into the script as empty text.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim StrBtnType As String
        Dim StrDefFocus As String
        Dim StrDefEvent As String
        Dim StrChildMsg As String
        Try
            Dim xmlDoc As New XmlDocument()
            xmlDoc.LoadXml(StrRtnErrMsg)
            Dim xmlNode As XmlNode = xmlDoc.SelectSingleNode("ERRMSG")
            Dim blnYesOrNo, IsProcMsg As Boolean
            Dim strScrMode As String

            IsProcMsg = xmlNode.SelectNodes("MSGBOXSET").Count > 0
            If IsProcMsg Then
                FnMsgBoxSettings(xmlDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        ' With a BRExceptions message, the P038 resource text is appended to
                        ' MSGVALUE by FnSetTagValue, and a yes/no box opens with focus on yes but
                        ' no as the default event.
                        blnYesOrNo = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If blnYesOrNo = True Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                    Case "CN"
                        ' With child pages, CN asks Yes/No and passes the P039 text as the
                        ' child-page message. StrChildMsg stays unset on every other path.
                        If blnHasChildPage = True Then
                            StrChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "yes"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                End Select
            End If
            ' VB's And does not short-circuit, so MSGVALUE is parsed for every Action. For "E"
            ' with an empty MSGVALUE, nothing is shown and FnRetriveFromDs reloads the data
            ' instead.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                ' JavaScriptStringEncode escapes quotes and backslashes so the XML and child
                ' message fit inside the single-quoted JavaScript literals.
                Dim strScript As String = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrChildMsg) & "');"
                ' A Process message only counts when the caller says the toolbar action has
                ' already run.
                Dim blnProcessMsg As Boolean = AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process"))

                If blnProcessMsg Then 'This is done because CloseMsgBox is not executed when it is a Process Message.
                    ' Screen mode: ViewState ScrType wins when set; otherwise it is "Y" with child
                    ' pages and "N" without. The Validations branch below uses the same fallback.
                    If ViewState("ScrType") <> Nothing Then
                        strScrMode = ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            strScrMode = "Y"
                        Else
                            strScrMode = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(strScrMode)
                    strScript = strScript + "FnAfterTBaction('" + Trim(strScrMode) + "');"
                Else
                    If FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                        ' On a validation message, the toolbar action saved before the attempt
                        ' goes back into ToolTxt, and the toolbar is rebuilt for the screen mode.
                        ToolTxt.Value = ViewState("PreTBAction")
                        If ViewState("ScrType") <> Nothing Then
                            strScrMode = ViewState("ScrType")
                        Else
                            If blnHasChildPage = True Then
                                strScrMode = "Y"
                            Else
                                strScrMode = "N"
                            End If
                        End If
                        HdnScrType.Value = Trim(strScrMode)
                        strScript = strScript + "objTB.Build('" + Trim(strScrMode) + "');objTB.fnChangeTBBtn('" + Trim(strScrMode) + "');"
                    End If
                End If
                strScript = strScript + "</SCRIPT>"
                ' RegisterStartupScript ignores a second script with the same key in one request,
                ' so only the first message registered per request reaches the browser.
                RegisterStartupScript("ErrorMsg", strScript)
                ' Saved so the message XML is still there on the next postback.
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If

        Catch ex As Exception

            Throw
        End Try
    End Function
    ''' <summary>
    ''' The new content is the current MSGVALUE text plus value, whatever TagName is; the only
    ''' caller passes MSGVALUE, so the effect is an append with no separator. Example: "Check rule"
    ''' plus " Proceed?" gives "Check rule Proceed?". The result is set as InnerXml, so value is
    ''' parsed as markup, and a missing TagName element makes NodeVal Nothing and throws.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XmlDoc As XmlDocument = New XmlDocument()
            XmlDoc.LoadXml(XMLStr)
            Dim NodeVal As XmlElement = XmlDoc.GetElementsByTagName(TagName).Item(0)
            NodeVal.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return XmlDoc.InnerXml
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Searches the whole document and returns the first match as inner markup, not plain text, or
    ''' "" when no element has that name.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XmlDoc As XmlDocument = New XmlDocument()
            XmlDoc.LoadXml(Str)
            Dim List1 As XmlNodeList = XmlDoc.GetElementsByTagName(TagName)
            If List1.Count > 0 Then
                Return List1(0).InnerXml()
            Else
                Return ""
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Takes a 1-based position among the pipe-separated parts and returns "" when the position is
    ''' past the end. Example: "10|S5|P|R" with 2 gives "S5", and with 5 gives "". Position 0 passes
    ''' the length check and then throws on index -1.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim Values(4) As String
            Values = Split(Value, "|")
            If Values.Length >= ForMenuOrScreenOrPathOrRights Then
                Return Values(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The lookup is keyed on the session's UNQID together with the menu id and key fields.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim Values(2) As String
            Dim UnqId As String = Session("UNQID")
            Values = objUIFunctions.FnGetUnAuthorizedId(UnqId, MenuId, KeyFields)
            Return Values
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds HdnPageQryStrVal from MID, SCR, MPT and ACR. Each part comes from the query string
    ''' when it is present, else from the same part of the earlier hidden value, so values from the
    ''' first load survive postbacks that have no query string. Example: ?MID=10&amp;SCR=S5 gives
    ''' "10|S5||", and a later bare postback rebuilds the same "10|S5||".
    ''' </summary>
    Private Function FnInitScrSessions()
        Try
            Dim strValue As String = Me.HdnPageQryStrVal.Value
            If Not Request.QueryString("MID") = "" Then
                Me.HdnPageQryStrVal.Value = Request.QueryString("MID") + "|"
            Else
                Me.HdnPageQryStrVal.Value = FnRetPageHdnVal(strValue, 1) + "|"
            End If
            If Not Request.QueryString("SCR") = "" Then
                Me.HdnPageQryStrVal.Value = Me.HdnPageQryStrVal.Value + Request.QueryString("SCR") + "|"
            Else
                Me.HdnPageQryStrVal.Value = Me.HdnPageQryStrVal.Value + FnRetPageHdnVal(strValue, 2) + "|"
            End If
            If Not Request.QueryString("MPT") = "" Then
                Me.HdnPageQryStrVal.Value = Me.HdnPageQryStrVal.Value + Request.QueryString("MPT") + "|"
            Else
                Me.HdnPageQryStrVal.Value = Me.HdnPageQryStrVal.Value + FnRetPageHdnVal(strValue, 3) + "|"
            End If
            If Not Request.QueryString("ACR") = "" Then
                Me.HdnPageQryStrVal.Value = Me.HdnPageQryStrVal.Value + Request.QueryString("ACR")
            Else
                Me.HdnPageQryStrVal.Value = Me.HdnPageQryStrVal.Value + FnRetPageHdnVal(strValue, 4)
            End If
            ' HdnStrTag is only overwritten by a non-empty fourth part, so an empty one keeps its
            ' earlier value.
            If Not FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 4) = "" Then
                HdnStrTag.Value = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 4)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Ctrl is late-bound: any object with a Checked property works, and others fail at run time.
    ''' </summary>
    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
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
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            ' Only an exact "Y" checks the control; "y", "" or Nothing all uncheck it.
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
    ''' DBNull becomes "" for String and 0 for the listed numeric types; the type name is trimmed
    ''' and case-insensitive. Carriage returns and line feeds are then removed and the value is
    ''' trimmed, so the result is text. Example: " ab" &amp; vbCrLf &amp; "cd " gives "abcd", and a
    ''' null Int32 gives "0".
    ''' </summary>
    Public Function FnChkDBNull(ByVal strValue, ByVal StrType)

        Try
            Dim StrTypes As String
            StrTypes = UCase(Trim(StrType))
            Select Case StrTypes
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
            ' A missing CHILD gives False, "YES" gives True and "NO" gives False. Any other value,
            ' matched case-sensitively, keeps whatever IsChildPage already held.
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
    Private Function FnGetItAction()
        Try
            Dim ScrSess As String
            ' Session keys are prefixed with the screen part of HdnPageQryStrVal. Both
            ' PrntTlBarAXN and CALLED must exist before the parent toolbar action is copied into
            ' evOprtnTag and the key fields are restored from the CALLED string.
            ScrSess = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2)
            If Not (Session(ScrSess & "PrntTlBarAXN") Is Nothing) Then
                If Not (Session(ScrSess & "CALLED") Is Nothing) Then
                    FnChangeColValues("evOprtnTag", Session(ScrSess & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(ScrSess & "CALLED"))
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' For each TBLOMTASK row with a non-empty CTLID, adds one FnTaskGroupsProp call line with
    ''' lowercased flags. Rows without CTLID are skipped entirely, including their FOCUSTOCTRL. The
    ''' last kept non-empty FOCUSTOCTRL ends up in ViewState. With no kept rows the result is
    ''' Nothing, which the caller's = "" test treats as empty.
    ''' </summary>
    Private Function FnOMTaskGroupsProp(ByVal dsFlds As DataSet) As String
        Try
            Dim intRows As Integer = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            Dim intCnt As Integer
            Dim strRegScr As String
            For intCnt = 0 To intRows
                Dim datRow As DataRow = dsFlds.Tables("TBLOMTASK").Rows(intCnt)
                Dim strCtlID, strEnable, strVisible, strReadonly, strRowHide, strClearCtl As String
                strCtlID = ""
                strCtlID = Trim(FnChkDBNull(datRow("CTLID"), "String"))
                strEnable = LCase(Trim(FnChkDBNull(datRow("ENABLE"), "String")))
                strVisible = LCase(Trim(FnChkDBNull(datRow("VISIBLE"), "String")))
                strReadonly = LCase(Trim(FnChkDBNull(datRow("READONLY"), "String")))
                strRowHide = LCase(Trim(FnChkDBNull(datRow("ROWHIDE"), "String")))
                strClearCtl = LCase(Trim(FnChkDBNull(datRow("CLEARCTL"), "String")))
                Dim strFocusToCtrl As String
                strFocusToCtrl = Trim(FnChkDBNull(datRow("FOCUSTOCTRL"), "String"))
                If Not strCtlID = "" Then
                    strRegScr = strRegScr & "FnTaskGroupsProp('" & strCtlID & "','" & strEnable & "','" & strVisible & "','" & strReadonly & "','" & strRowHide & "','" & strClearCtl & "')" & vbCrLf
                    If Not strFocusToCtrl = "" Then
                        ViewState("FocusToCtrl") = strFocusToCtrl
                    End If
                End If
                datRow = Nothing
            Next
            Return strRegScr
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function FnGetOMTaskGroup(ByVal dsFlds As DataSet)
        Try
            ' Both branches store the script and call ProcRegStartOMTask; the only difference is
            ' the flag, which is True when "OMTask" is already registered in this request.
            Dim strRetVal As String = FnOMTaskGroupsProp(dsFlds)
            If Not (strRetVal = "") Then
                Dim IsRegStartupScript As Boolean
                IsRegStartupScript = Not IsStartupScriptRegistered("OMTask")
                If IsRegStartupScript Then
                    ViewState("OMTaskGroup") = strRetVal
                    ProcRegStartOMTask(strRetVal, False)
                Else
                    ViewState("OMTaskGroup") = strRetVal
                    ProcRegStartOMTask(strRetVal, True)
                End If
                ' FocusToCtrl is set but never cleared here, so a value left from an earlier
                ' postback can still move the focus.
                If ViewState("FocusToCtrl") <> Nothing Then
                    SetFocus(CStr(ViewState("FocusToCtrl")))
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Finds the DETAIL/Table node whose PageCtlName equals StrName, writes ResValue into its
    ''' PageCtlCaption and returns ResValue. If the node or the caption is missing, the document is
    ''' unchanged and strCaptn is returned.
    ''' </summary>
    Private Function FnAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal strCaptn As String, ByVal StrName As String, ByVal ResValue As String) As String
        Dim xmNodL As XmlNodeList
        Dim xmlNode As XmlNode
        Dim blnVal As Boolean
        Dim strxmlPath As String
        Try
            blnVal = False
            ' In VB a String equals Nothing when it is empty, so an empty ResValue also keeps the
            ' original caption.
            If Not ResValue = Nothing Then

                strxmlPath = "DETAIL/Table[PageCtlName='" & StrName & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(strxmlPath)

                If Not IsNothing(xmlNode) Then
                    xmNodL = xmlNode.ParentNode.SelectNodes("PageCtlCaption")

                    If xmNodL.Count > 0 Then
                        xmNodL.Item(0).InnerText = ResValue
                        blnVal = True
                    End If
                End If

            End If

            If blnVal = True Then
                Return ResValue
            Else
                Return strCaptn
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' evOMSessionValue holds comma-separated "key|value" entries, and each one is written to
    ''' Session. Example: "A|1,,B|2|x,C" sets A to "1" and B to "2". The empty entry and "C", which
    ''' has no pipe, are skipped, and the extra "x" is dropped.
    ''' </summary>
    Private Function FnAssgnSessValFrmOM()
        Dim SessValues() As String
        Dim SessValue() As String
        Dim intRowCnt, intSessCnt As Integer
        Try
            If Not (FnRtnColValue("evOMSessionValue")) = "" Then
                SessValues = FnSplit(FnRtnColValue("evOMSessionValue"), ",")
                intRowCnt = SessValues.Length - 1
                For intSessCnt = 0 To intRowCnt
                    If Not SessValues(intSessCnt) = "" Then
                        ReDim SessValue(2)
                        SessValue = FnSplit(SessValues(intSessCnt), "|")
                        If Not SessValue(0) = "" AndAlso SessValue.Length > 1 Then
                            Session(SessValue(0)) = SessValue(1)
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
            ' VB Split treats Splitter as one whole delimiter string, not a set of characters.
            Return Split(Value, Splitter)
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function FnCtlSpecTasks(ByVal CtlID As String)
        Try
            ' Only CBOTypeofvechi has a control-specific task; other IDs do nothing.
            Select Case CtlID
                Case "CBOTypeofvechi"
                    FnFillcombo(CBOTypeofvechi, "Typeofvec")
            End Select
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Moves a pending dynamic-toolbar change between HDNDynTlBrChange and ViewState DynTlBar,
    ''' keyed on its first "#" part. A normal call parks it and clears the field when that part
    ''' differs from ToolTxt. A call from an error message puts it back and clears ViewState when
    ''' the part equals ToolTxt. Example: "E#X" is parked while ToolTxt is "F", then restored by an
    ''' error call once ToolTxt is "E".
    ''' </summary>
    Private Function FnRecModifyStatus(Optional ByVal IsFrmErrMsg As Boolean = False)
        Try
            Dim strTl() As String
            If IsFrmErrMsg = False Then
                If Not HDNDynTlBrChange.Value = "" Then
                    strTl = Split(HDNDynTlBrChange.Value, "#")
                    If Not strTl(0) = ToolTxt.Value Then
                        ViewState("DynTlBar") = HDNDynTlBrChange.Value
                        HDNDynTlBrChange.Value = ""
                    End If
                End If
            Else
                If ViewState("DynTlBar") <> "" Then
                    Dim strActions() As String
                    strActions = Split(ViewState("DynTlBar"), "#")
                    If strActions(0) = ToolTxt.Value Then
                        HDNDynTlBrChange.Value = ViewState("DynTlBar")
                        ViewState("DynTlBar") = ""
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function FnFillcombo(ByVal ctrlName As DropDownList, ByVal strPurpose As String)
        Try
            Dim dsItems As DataSet
            Dim intRows As Integer
            Dim intCnt As Integer
            Dim strSelText As String = "<Select>"
            Dim strSelValue As String = ""
            Dim tbllistitem As DataTable
            ' The timestamp is set before FuncSetXMLString builds the request XML, so the request
            ' carries it.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            dsItems = objTdll.FnXMLToDS(objOMan.FnRtnListItem(strPurpose, objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), False), "")

            ' The current selection is read before Items.Clear, which discards it.
            If Not IsNothing(ctrlName.SelectedItem) Then
                strSelText = ctrlName.SelectedItem.Text
                strSelValue = ctrlName.SelectedItem.Value
            End If
            ctrlName.Items.Clear()
            ctrlName.Items.Add(New ListItem("<Select>", ""))
            If dsItems.Tables.Count > 0 Then
                tbllistitem = dsItems.Tables(0)
                If tbllistitem.Rows.Count > 0 Then
                    intRows = tbllistitem.Rows.Count - 1
                    For intCnt = 0 To intRows
                        ' The first column gives the text and the second the value; with one
                        ' column it is used for both. A DBNull cell makes CStr throw.
                        If tbllistitem.Columns.Count > 1 Then
                            ctrlName.Items.Add(New ListItem(CStr(tbllistitem.Rows(intCnt).Item(0)), CStr(tbllistitem.Rows(intCnt).Item(1))))
                        Else
                            ctrlName.Items.Add(New ListItem(CStr(tbllistitem.Rows(intCnt).Item(0)), CStr(tbllistitem.Rows(intCnt).Item(0))))
                        End If
                    Next
                End If
                tbllistitem = Nothing
            End If
            ' The earlier value is selected again when it exists in the new list. The empty value
            ' always does, because of the placeholder.
            If Not IsNothing(ctrlName.Items.FindByValue(FnChkDBNull(strSelValue, "String"))) Then ctrlName.Items.FindByValue(FnChkDBNull(strSelValue, "String")).Selected = True

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Splits KeyWords on StrSeperator. Part 3 fills TXTBrID and part 4 fills TXTAssetID, and parts
    ''' 0 and 1 are not used here. Example: a, b, C, B1, A9 sets TXTBrID to "B1", TXTAssetID to "A9"
    ''' and ToolTxt to "C", then runs FnToolbarActions("M", True).
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String)
        Dim StrKeyWords() As String
        Dim intRowCnt, intCnt As Integer
        Dim strToolbarAction As String

        Try
            StrKeyWords = Split(KeyWords, StrSeperator)
            intRowCnt = StrKeyWords.Length - 1

            ' Starting at 3 and stopping at the last index means a four-part key fills only
            ' TXTBrID, and parts after index 4 are ignored.
            For intCnt = 3 To intRowCnt
                Select Case intCnt
                    Case 3
                        TXTBrID.Text = StrKeyWords(3).ToString()
                    Case 4
                        TXTAssetID.Text = StrKeyWords(4).ToString()
                End Select
            Next

            If StrKeyWords.Length > 2 Then
                strToolbarAction = StrKeyWords(2)
                Select Case strToolbarAction
                    ' "C" stays in ToolTxt, but the action actually run is "M". An empty action
                    ' runs "Z", and any other code runs as given.
                    Case "C"
                        ToolTxt.Value = StrKeyWords(2)
                        FnToolbarActions("M", True)
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = StrKeyWords(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' Fewer than three key parts set ToolTxt to "Z" without running any toolbar action.
                ToolTxt.Value = "Z"
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
