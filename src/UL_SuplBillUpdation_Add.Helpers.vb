' Code-behind helpers for a supplier bill page: toolbar actions for draft, history and
' unauthorised records, quick "get it" navigation, reads and writes of an entity array, and
' construction of a client message box from an ERRMSG XML string. Much of it depends on
' HdnPageQryStrVal, a pipe-separated "menu|screen|path|rights" value parsed by FnRetPageHdnVal.
' ColnEntVar is an array of Collections keyed "NAME" and "INNERTEXT", and FnRtnColValue and
' FnChangeColValues are its reader and writer. Toolbar actions change the evOprtnTag entry before
' AsgnEntColintoStorage and AsgnDsfldsintoSession run, so both of those calls see the new tag.
Imports System.Web.Services
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class UL_SuplBillUpdation_Add
    Inherits System.Web.UI.Page
#Region "Variables Declaration"
#End Region
#Region "Controls"
#End Region
#Region "Form ToolBar Actions"
    ''' <summary>
    ''' Acts only when ToolTxt is "G", "H" or "U"; any other value does nothing. Each branch logs an
    ''' audit entry unless blnFrmShowMsg is set. When evOprtnTag is currently "V", the branch
    ''' records the action in session, sets the tag, stores state and redirects to StrAddPageName.
    ''' Otherwise it sets the tag and runs the matching action procedure on this page.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False) As Object
        Try
            Dim StrMId, StrAcr, StrScrId, StrMPT As String
            ' Positions are 1-based. For "M1|S7|Path|RW", StrMId is "M1", StrScrId is "S7", StrMPT
            ' is "Path" and StrAcr is "RW".
            StrMId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) : StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) : StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3) : StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim = "G" Then
                'success message from submit page coming like Authorise and inserted back once again click Get draft button then not inserting audit trail
                If blnFrmShowMsg = False Then
                    ' The audit receives the menu id (position 1) and today's date in the
                    ' application's date format.
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' Session.Add replaces any earlier value under the "<screen id>CALLED" key, so
                    ' only the latest action is kept.
                    Session.Add(StrScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        ' Redirecting with False does not end the response, so the rest of the
                        ' page lifecycle still runs after this call.
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ' ProcGetDraftAction runs after the tag is set to "G" and before storage, so
                    ' the stored entity values include the tag change.
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                'success message from submit page coming like Authorise and inserted back once again click History button then not inserting audit trail
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                'success message from submit page coming like Authorise and inserted back once again click Unauthorised then not inserting audit trail
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U")
                    ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Get It"
    ''' <summary>
    ''' Looks up the uppercased text posted in txtGetIt through FnGetItCommon, passing the current
    ''' screen id, user and job role. A Nothing result returns focus to the input box. On a hit, the
    ''' target screen's details are written into the hidden value and session, and the page then
    ''' opens or redirects.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim StrGetIt As String
            Dim colGetItResults As Collection
            Dim strHdnValue As String
            StrGetIt = Request.Form("txtGetIt").ToUpper
            colGetItResults = New Collection
            colGetItResults = objUIFunctions.FnGetItCommon(StrGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))

            If IsNothing(colGetItResults) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            'Session Value used in DS asp page for browser close. 
            Session("BtnTriggered") = "btnGetIt"
            ' -1 is the numeric form of True in VB, so this branch runs when the lookup reports
            ' results.
            If colGetItResults("HasValues") = -1 Then
                strHdnValue = HdnPageQryStrVal.Value
                ' The hidden value is temporarily rebuilt for the target screen in the same
                ' "menu|screen|path|rights" order that FnRetPageHdnVal reads.
                HdnPageQryStrVal.Value = colGetItResults("MnuId") + "|"
                HdnPageQryStrVal.Value += colGetItResults("ScreenId") + "|"
                HdnPageQryStrVal.Value += colGetItResults("MenuPath") + "|"
                HdnPageQryStrVal.Value += colGetItResults("AccessRights")
                ' The target's "CALLED" session entry becomes acronym, type, mode and key fields
                ' joined by StrSeperator, e.g. "ACR" & sep & "N" & sep & "E" & sep & keys.
                Session.Item(colGetItResults("ScreenId") & "CALLED") = colGetItResults("ScrAcronym") + StrSeperator
                Session.Item(colGetItResults("ScreenId") & "CALLED") += colGetItResults("ScrType") + StrSeperator
                Session.Item(colGetItResults("ScreenId") & "CALLED") += colGetItResults("Mode") + StrSeperator
                Session.Item(colGetItResults("ScreenId") & "CALLED") += colGetItResults("KeyFields")
                Session.Item(colGetItResults("ScreenId") & "PrntTlBarAXN") = colGetItResults("Mode")
                ' Only when SplitLength is above 1 can the screen type "EV" or "N" open a new
                ' window; all other cases redirect.
                If colGetItResults("SplitLength") > 1 Then
                    Select Case UCase(colGetItResults("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", colGetItResults("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", colGetItResults("PageType"))
                        Case Else
                            Response.Redirect(colGetItResults("PageType"), False)
                    End Select
                Else
                    Response.Redirect(colGetItResults("PageType"), False)
                End If
                ' The original hidden value is restored, so the current page keeps its own menu,
                ' screen, path and rights while it continues rendering.
                HdnPageQryStrVal.Value = strHdnValue
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Button to changeValue of Entity Collection"
    ''' <summary>
    ''' Updates every entry whose NAME matches, not just the first. A Collection cannot overwrite an
    ''' item, so INNERTEXT is removed and added again under the same key. With Append, "AB" plus "C"
    ''' gives "ABC".
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim loopCount, ColnNewEntVarUB As Integer, TempArry As Object
            ColnNewEntVarUB = UBound(ColnEntVar)
            For loopCount = 0 To ColnNewEntVarUB
                If ColnEntVar(loopCount).Item("NAME") = ItemName Then
                    TempArry = ColnEntVar(loopCount).Item("INNERTEXT")
                    ' Re-adding moves INNERTEXT to the end of the entry's Collection; lookups by
                    ' key are unaffected.
                    ColnEntVar(loopCount).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(loopCount).Add(TempArry + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(loopCount).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Button to Return value of Entity Collection"
    ''' <summary>
    ''' Returns the INNERTEXT of the first entry whose NAME matches. It returns "" when ColnEntVar
    ''' is Nothing or no entry matches.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim loopCount As Integer, ColnNewEntVarUB As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                ColnNewEntVarUB = UBound(ColnEntVar)
                For loopCount = 0 To ColnNewEntVarUB
                    If ColnEntVar(loopCount).Item("NAME") = ItemName Then
                        Return ColnEntVar(loopCount).Item("INNERTEXT")
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "To Check Validation start"
    ''' <summary>
    ''' Loads StrXML and counts direct children of the root ERRMSG element whose name equals
    ''' MsgType.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim xmlDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument
            Dim xmlElmt As System.Xml.XmlNode
            Dim Count As Integer

            xmlDoc.LoadXml(StrXML)
            ' If the document has no root ERRMSG, xmlElmt is Nothing and the next line throws.
            xmlElmt = xmlDoc.SelectSingleNode("ERRMSG")
            ' Only direct children of ERRMSG match, in any case. The result stays False
            ' when none exist.
            Count = xmlElmt.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If Count > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Msgbox Yes No button set start"
    ''' <summary>
    ''' Fills the button type, default focus and default event from BTNTYPE, DEFFOCUS and DEFEVENT.
    ''' If any of these elements is absent, Item returns Nothing
    ''' and InnerText throws.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As System.Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            ' Item picks the first direct child element with the given name, so MSGBOXSET must sit
            ' directly under ERRMSG. If a later element is missing, the earlier ByRef outputs have
            ' already been written.
            Dim xmlElmt As System.Xml.XmlElement = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = xmlElmt.Item("BTNTYPE").InnerText
            StrDefFocus = xmlElmt.Item("DEFFOCUS").InnerText
            StrDefEvent = xmlElmt.Item("DEFEVENT").InnerText
            xmlElmt = Nothing
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "To Check Validation end"
    ''' <summary>
    ''' Picks message box buttons from an explicit MSGBOXSET in StrRtnErrMsg, or else from the
    ''' action code. For an "E" action with an empty MSGVALUE, it reloads data instead of showing a
    ''' message. Otherwise it registers a FnDispMsg startup script, adds a toolbar call for Process
    ''' or Validations messages, and saves the message in ViewState.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False) As Object
        Try
            Dim StrDefEvent, StrDefFocus, StrBtnType, strScrtyp, Childmsg As String
            'sets the button in messagebox
            Dim XDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument
            Dim xNode As System.Xml.XmlNode

            XDoc.LoadXml(StrRtnErrMsg)
            xNode = XDoc.SelectSingleNode("ERRMSG")

            If xNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    ' An action code in none of these cases leaves the three button values as
                    ' Nothing, and they concatenate into the script as empty strings.
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        ' The tag match ignores case. Business-rule exceptions append resource P038
                        ' and switch to a yes/no box.
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then 'if same message type come for on form load version validation and BR also then branch priority is less so less priority message will display
                            ' FnSetTagValue returns the whole rewritten document. StrRtnErrMsg
                            ' therefore carries the original MSGVALUE followed by the P038 text,
                            ' and later checks and the script use it.
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno"
                            StrDefFocus = "yes" : StrDefEvent = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                    Case "CN" 'Show Yes Or No Button When Childs Exists
                        ' The P039 text goes in the last FnDispMsg argument and is not added to
                        ' StrRtnErrMsg. Without child pages, Childmsg stays Nothing and encodes to
                        ' an empty string.
                        If blnHasChildPage = True Then
                            Childmsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnType = "yesno"
                            StrDefFocus = "yes" : StrDefEvent = "yes"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If
                End Select
            End If

            ' VB's And does not short-circuit, so FnGetTagValue parses the message for every
            ' action. A missing MSGVALUE also counts as empty here.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
                Exit Function
            Else

                Dim StrScript As String 'to call message function in html page
                ' Only the message and the child message are JavaScript-encoded. The script tag is
                ' closed further down, after any toolbar call is appended.
                StrScript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(Childmsg) & "');"
                ' The Process branch needs AfterTbAction. Otherwise, including when AfterTbAction
                ' is set but no Process tag exists, a Validations tag is checked instead.
                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    ' With late binding, an empty string compares equal to Nothing. A ScrType of
                    ' "" therefore falls through to "Y" when child pages exist, or "N" otherwise.
                    If Me.ViewState("ScrType") <> Nothing Then
                        strScrtyp = ViewState("ScrType")
                    ElseIf blnHasChildPage = True Then
                        strScrtyp = "Y"
                    Else
                        strScrtyp = "N"
                    End If
                    HdnScrType.Value = Trim(strScrtyp)
                    StrScript = StrScript & "FnAfterTBaction('" & Trim(strScrtyp) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ' ToolTxt is reset to the toolbar action saved in ViewState("PreTBAction"), so
                    ' the toolbar is rebuilt in its previous state.
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    If Me.ViewState("ScrType") <> Nothing Then
                        strScrtyp = ViewState("ScrType")
                    ElseIf blnHasChildPage = True Then
                        strScrtyp = "Y"
                    Else
                        strScrtyp = "N"
                    End If
                    HdnScrType.Value = Trim(strScrtyp)
                    StrScript = StrScript & "objTB.Build('" & Trim(strScrtyp) & "');objTB.fnChangeTBBtn('" & Trim(strScrtyp) & "');"
                End If
                StrScript = StrScript & "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrScript)
                ' Keeps the final message, including any appended resource text, for later
                ' postbacks.
                Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Function to Set TagValue"
    ''' <summary>
    ''' Despite its name, this sets the first element named TagName anywhere in the document to the
    ''' current MSGVALUE content followed by value. For example, "Saved." and "X" give "Saved.X".
    ''' Because InnerXml is assigned, markup in value is parsed. A missing TagName element leaves
    ''' xNode as Nothing, and the assignment throws.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim XDoc As System.Xml.XmlDocument
        Dim xNode As System.Xml.XmlElement
        Try
            XDoc = New System.Xml.XmlDocument
            XDoc.LoadXml(XMLStr)
            xNode = CType(XDoc.GetElementsByTagName(TagName).Item(0), System.Xml.XmlElement)
            xNode.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value

            Return XDoc.InnerXml
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Function to get TagValue"
    ''' <summary>
    ''' GetElementsByTagName searches all descendants by exact, case-sensitive name. InnerXml
    ''' returns the raw markup, so entities such as &amp;amp; stay escaped.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim xNode As System.Xml.XmlNodeList
        Dim XDoc As System.Xml.XmlDocument
        Try
            XDoc = New System.Xml.XmlDocument
            XDoc.LoadXml(Str)
            xNode = XDoc.GetElementsByTagName(TagName)
            If xNode.Count > 0 Then
                Return xNode.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Common Page Hidden Val Parser"
    ''' <summary>
    ''' Returns the 1-based field of a pipe-separated string. For "M|S|P|R", 2 gives "S" and 5 gives
    ''' "". An empty Value splits into one empty field, so position 1 returns "". The array
    ''' allocated on the next line is replaced by Split's result.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrArr(4) As String
            StrArr = Split(Value, "|")
            If StrArr.Length >= ForMenuOrScreenOrPathOrRights Then
                Return StrArr(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Get unauthorized fields"
    ''' <summary>
    ''' Passes the session's UNQID, the menu id and the key fields to FnGetUnAuthorizedId on
    ''' objUIFunctions and returns that result unchanged as an Object.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrUnAutId(2) As String
            Dim UnqSID As String
            UnqSID = Session.Item("UNQID")
            StrUnAutId = objUIFunctions.FnGetUnAuthorizedId(UnqSID, MenuId, KeyFields)
            Return StrUnAutId
        Catch
            Throw
        End Try
    End Function
#End Region
End Class
