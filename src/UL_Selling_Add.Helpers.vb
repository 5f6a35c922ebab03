' Supports the selling add page with toolbar navigation, a "Get it" jump to another screen,
' entry-variable storage and client-side message boxes. Screen context is kept in the
' pipe-separated hidden field HdnPageQryStrVal and read back by position through FnRetPageHdnVal.
' Toolbar actions change the entry-variable collections before they are stored and before any
' redirect, so the reloaded page sees the new operation tag. Message display expects StrRtnErrMsg
' to hold XML with an ERRMSG root, which FnShowMsgPage reads and turns into a registered startup
' script.
Imports System.Xml
Imports System.Web.UI

Partial Public Class UL_Selling_Add
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Language code passed to the resource reads that supply extra message text in FnShowMsgPage.
    ''' </summary>
    Private strlang As String
    ''' <summary>
    ''' XML message with an ERRMSG root; FnShowMsgPage may append text to its MSGVALUE and then
    ''' saves the result in ViewState.
    ''' </summary>
    Private StrRtnErrMsg As String


    ''' <summary>
    ''' Each element is a Collection keyed "NAME" and "INNERTEXT"; FnRtnColValue and
    ''' FnChangeColValues search the array linearly by NAME.
    ''' </summary>
    Private ColnEntVar() As Collection 'Declaring the Collection Array for the entry variables
    ''' <summary>
    ''' Sent as the SCRTYP query value when a toolbar action redirects to the add page.
    ''' </summary>
    Private StrScrType As String
    ''' <summary>
    ''' When True, toolbar redirects add CHILD=YES to the query string.
    ''' </summary>
    Private IsChildPage As Boolean

    Protected WithEvents btnGetIt As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Holds "menu id|screen id|menu path|access rights"; FnRetPageHdnVal reads these as positions
    ''' 1 to 4.
    ''' </summary>
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtGetIt As Global.System.Web.UI.HtmlControls.HtmlInputText
    ''' <summary>
    ''' Carries the toolbar action letter; G, H and U are handled in FnGHUToolBarAction and a
    ''' previous value is restored from ViewState on validation messages.
    ''' </summary>
    Protected WithEvents ToolTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden


    ''' <summary>
    ''' The branch is picked from the trimmed ToolTxt value; any letter other than G, H or U does
    ''' nothing. Each branch writes an audit row unless blnFrmShowMsg is True. If the operation tag
    ''' is currently "V", it records the letter in Session, sets the tag, stores state and redirects
    ''' to the add page. Otherwise it sets the tag, runs the matching procedure in place and then
    ''' stores state.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Dim StrAcr, StrQryString As String
        Dim StrMenuId As String
        Dim StrScreenID As String
        Dim StrMPT As String
        Try
            ' For "M1|S2|P|RW" this yields menu "M1", screen "S2", path "P" and rights "RW";
            ' missing positions come back as "".
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScreenID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim() = "G" Then
                If Not blnFrmShowMsg Then
                    ' Logged with the menu id, today's date in the application date format and the
                    ' action name "GetDraft".
                    objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), _
                     "Screen", CStr(Session.Item("evUsrId")), _
                      FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                       Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' Under the key screen id plus "CALLED" only the action letter is stored here,
                    ' whereas FnGetIt stores a separator-joined list under the same key pattern.
                    Session.Add(StrScreenID + "CALLED", "G")
                    ' The tag changes before storage so that the stored entry variables already
                    ' carry "G" when the redirected page loads them.
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        ' Passing False to Redirect lets the request finish normally rather than
                        ' stopping the thread, so no abort exception reaches the Catch block.
                        Response.Redirect(StrAddPageName + "?ACR=" + StrAcr + "&MID=" + StrMenuId + "&SCR=" + StrScreenID + "&MPT=" + StrMPT + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName + "?ACR=" + StrAcr + "&MID=" + StrMenuId + "&SCR=" + StrScreenID + "&MPT=" + StrMPT + "&SCRTYP=" + StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ' The page is not in view mode, so the draft is fetched in place, and storage
                    ' runs afterwards to capture whatever the procedure changed.
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf ToolTxt.Value.Trim() = "H" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), _
                         "Screen", CStr(Session.Item("evUsrId")), _
                        FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                       Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                ' Same pattern as the draft branch, with "H" as the tag, "History" as the audit
                ' action and ProcGetHistoryAction for in-place processing.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScreenID + "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName + "?ACR=" + StrAcr + "&MID=" + StrMenuId + "&SCR=" + StrScreenID + "&MPT=" + StrMPT + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName + "?ACR=" + StrAcr + "&MID=" + StrMenuId + "&SCR=" + StrScreenID + "&MPT=" + StrMPT + "&SCRTYP=" + StrScrType, False)
                    End If

                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If


            ElseIf ToolTxt.Value.Trim() = "U" Then
                        If Not blnFrmShowMsg Then
                            objAudTrl.FnCallFrmUIInsertAudit(CStr(Session.Item("UNQID")), _
                             "Screen", CStr(Session.Item("evUsrId")), _
                              FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                               Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                        End If
                        ' Same pattern again, with "U" as the tag, "GetUnauthorised" as the audit
                        ' action and ProcGetUnauthorised for in-place processing.
                        If FnRtnColValue("evOprtnTag") = "V" Then
                            Session.Add(StrScreenID + "CALLED", "U")
                            FnChangeColValues("evOprtnTag", "U")
                            AsgnEntColintoStorage()
                            AsgnDsfldsintoSession()
                            If IsChildPage = True Then
                                Response.Redirect(StrAddPageName + "?ACR=" + StrAcr + "&MID=" + StrMenuId + "&SCR=" + StrScreenID + "&MPT=" + StrMPT + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                            Else
                                Response.Redirect(StrAddPageName + "?ACR=" + StrAcr + "&MID=" + StrMenuId + "&SCR=" + StrScreenID + "&MPT=" + StrMPT + "&SCRTYP=" + StrScrType, False)
                            End If
                        Else
                            FnChangeColValues("evOprtnTag", "U")
                            ProcGetUnauthorised()
                            AsgnEntColintoStorage()
                            AsgnDsfldsintoSession()
                        End If
            End If

        Catch

            ' A bare Throw rethrows the original exception and keeps its stack trace; the same
            ' pattern ends every method below.
            Throw

        End Try

    End Function

    Private Function FnGetIt()
        Try
            Dim StrGetIt As String
            ' Upper-casing makes the typed code case-insensitive before it is resolved together
            ' with the current screen id, user id and job role.
            StrGetIt = Request.Form("txtGetIt").ToUpper()
            Dim StrAcrnym As String
            Dim StrScreenID As String
            Dim StrMPT As String
            Dim ColGetItVar As Collection
            ColGetItVar = New Collection
            ColGetItVar = objUIFunctions.FnGetItCommon(StrGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), CStr(Session.Item("evUsrId")), CStr(Session.Item("evJobRole")))
            ' Nothing means the code did not resolve, so focus returns to the input box and no
            ' state changes.
            If IsNothing(ColGetItVar) Then
                SetFocus("txtGetIt") 'single textbox setfocus.
                Exit Function
            End If
            Session.Item("BtnTriggered") = "btnGetIt"
            ' The jump proceeds only when HasValues equals -1, which is the numeric form of True
            ' in VB.
            If ColGetItVar("HasValues") = -1 Then
                Dim OldValue As String
                ' The hidden field is temporarily rewritten in the layout FnRetPageHdnVal expects
                ' and restored once the jump is issued, so the current page keeps its own context.
                OldValue = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = ColGetItVar("MnuId") + "|"
                HdnPageQryStrVal.Value += ColGetItVar("ScreenId") + "|"
                HdnPageQryStrVal.Value += ColGetItVar("MenuPath") + "|"
                HdnPageQryStrVal.Value += ColGetItVar("AccessRights")
                ' Builds acronym, screen type, mode and key fields joined by StrSeperator; for
                ' example "ACR", "EV", "V", "K1" become "ACR", sep, "EV", sep, "V", sep, "K1".
                Session.Item(ColGetItVar("ScreenId") & "CALLED") = ColGetItVar("ScrAcronym") + StrSeperator
                Session.Item(ColGetItVar("ScreenId") & "CALLED") += ColGetItVar("ScrType") + StrSeperator
                Session.Item(ColGetItVar("ScreenId") & "CALLED") += ColGetItVar("Mode") + StrSeperator
                Session.Item(ColGetItVar("ScreenId") & "CALLED") += ColGetItVar("KeyFields")
                ' The mode is also kept on its own key for the target screen's toolbar.
                Session.Item(ColGetItVar("ScreenId") & "PrntTlBarAXN") = ColGetItVar("Mode")
                ' With SplitLength above 1, types EV and N register PageType as a startup script
                ' named OpenNewWindow (EV also sets evScrType), and other types redirect. With
                ' SplitLength of 1 or less it always redirects.
                If ColGetItVar("SplitLength") > 1 Then
                    If UCase(ColGetItVar("ScrType")) = "EV" Then
                        Session("evScrType") = "EV"
                        RegisterStartupScript("OpenNewWindow", ColGetItVar("PageType"))
                    ElseIf UCase(ColGetItVar("ScrType")) = "N" Then
                        RegisterStartupScript("OpenNewWindow", ColGetItVar("PageType"))
                    Else
                        Response.Redirect(ColGetItVar("PageType"), False)
                    End If
                Else
                    Response.Redirect(ColGetItVar("PageType"), False)
                End If
                HdnPageQryStrVal.Value = OldValue
            End If

        Catch
            Throw
        End Try
    End Function
    'User defined function to set the value for Entry Variables
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        ' Every entry whose NAME matches is updated, not just the first. Because a Collection item
        ' cannot be reassigned, the value is removed and added again under the same key. With
        ' Append, old "AB" and new "C" give "ABC". A name with no match changes nothing. Unlike
        ' FnRtnColValue, there is no Nothing check, so the array must be loaded first.
        Try
            Dim intlp, intUbound As Integer
            Dim InnerValue As Object
            intUbound = UBound(ColnEntVar)
            For intlp = 0 To intUbound
                If ColnEntVar(intlp)("NAME") = ItemName Then
                    InnerValue = ColnEntVar(intlp)("INNERTEXT")
                    ColnEntVar(intlp).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(intlp).Add(InnerValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intlp).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    'User defined function to get value of any control from Entry variable
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        ' Returns the INNERTEXT of the first matching entry; an unloaded array and an unknown name
        ' both give "", the same result as a stored empty value.
        Try
            Dim intlp, intUbound As Integer
            Dim hidValue As Object
            FnRtnColValue = ""

            If Not IsNothing(ColnEntVar) Then
                intUbound = UBound(ColnEntVar)
                For intlp = 0 To intUbound
                    If ColnEntVar(intlp)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(intlp)("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns True when ERRMSG has a direct child with the given name. For example,
    ''' "&lt;ERRMSG&gt;&lt;Process/&gt;&lt;/ERRMSG&gt;" with "PROCESS" gives True. When no child
    ''' matches, the return value stays at its default of False. Setting XmlResolver to Nothing
    ''' stops the parser from fetching external resources.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XMLDoc As XmlDocument = New XmlDocument()
            XMLDoc.XmlResolver = Nothing
            XMLDoc.LoadXml(StrXML)
            Dim xmlRootNode As XmlNode
            xmlRootNode = XMLDoc.SelectSingleNode("ERRMSG")
            Dim intCount As Integer
            ' Counts only direct children of ERRMSG; the match ignores case. A message without an
            ' ERRMSG root throws here.
            intCount = xmlRootNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If intCount > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fills the three ByRef outputs from ERRMSG/MSGBOXSET; a missing BTNTYPE, DEFFOCUS or DEFEVENT
    ''' child causes a null reference that is rethrown.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim ChildNode As XmlElement = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = ChildNode("BTNTYPE").InnerText
            StrDefFocus = ChildNode("DEFFOCUS").InnerText
            StrDefEvent = ChildNode("DEFEVENT").InnerText
            ChildNode = Nothing
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Explicit MSGBOXSET settings take priority; otherwise the button layout is chosen by action
    ''' code. The message is then either replaced by FnRetriveFromDs or sent to the client as a
    ''' FnDispMsg script, with an optional toolbar follow-up script added.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim XMLDoc As XmlDocument = New XmlDocument()
            XMLDoc.XmlResolver = Nothing
            XMLDoc.LoadXml(StrRtnErrMsg)
            Dim xmlRootNode As XmlNode
            xmlRootNode = XMLDoc.SelectSingleNode("ERRMSG")
            Dim StrMsg As String
            Dim StrScrtyp As String
            Dim blnIsExptnExist As Boolean
            Dim StrCustmsg As String
            Dim StrBtnType As String
            Dim StrDefEvent As String
            Dim StrDefFocus As String
            If xmlRootNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XMLDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    ' Plain result and notice actions get a single OK button with focus and
                    ' default event on OK.
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P" 'Process result, no records found, form value modified, required fields left blank, page back on error
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"

                    Case "C", "A", "E" 'Confirm record/Authorize/Validation
                        '-----Exceptions-----
                        blnIsExptnExist = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If blnIsExptnExist Then 'Exception exist
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                    ' When a child page exists, resource P039 is passed as a custom message with
                    ' yes/no buttons and yes as both focus and default event.
                    Case "CN"
                        If blnHasChildPage Then
                            StrCustmsg = objTdll.FNReadResource("P039", strlang, "MSG")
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
            ' For "E" with an empty MSGVALUE, no message is shown and the data is retrieved
            ' instead. Because And evaluates both sides, MSGVALUE is parsed for every action.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                ' Each value goes through JavaScriptStringEncode so that quotes or line breaks
                ' inside the XML cannot break the single-quoted script arguments.
                StrMsg = "<SCRIPT language='javascript'>FnDispMsg('" & System.Web.HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & System.Web.HttpUtility.JavaScriptStringEncode(StrBtnType) & "', 'Alert',true,'" & System.Web.HttpUtility.JavaScriptStringEncode(StrDefFocus) & "','" & System.Web.HttpUtility.JavaScriptStringEncode(StrDefEvent) & "','" & System.Web.HttpUtility.JavaScriptStringEncode(StrCustmsg) & "');"
                ' Process takes priority over Validations; it applies only after a toolbar action
                ' and calls FnAfterTBaction with the screen type. The screen type comes from
                ' ViewState, or is "Y" or "N" depending on whether a child page exists.
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    If ViewState("ScrType") <> Nothing Then
                        StrScrtyp = ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            StrScrtyp = "Y"
                        Else
                            StrScrtyp = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrtyp)
                    StrMsg = StrMsg + "FnAfterTBaction('" + System.Web.HttpUtility.JavaScriptStringEncode(Trim(StrScrtyp)) + "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ' On validation messages, the previous toolbar action is restored and the
                    ' toolbar is rebuilt with the same screen type.
                    ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        StrScrtyp = ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            StrScrtyp = "Y"
                        Else
                            StrScrtyp = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrtyp)
                    StrMsg = StrMsg + "objTB.Build('" + System.Web.HttpUtility.JavaScriptStringEncode(Trim(StrScrtyp)) + "');objTB.fnChangeTBBtn('" + System.Web.HttpUtility.JavaScriptStringEncode(Trim(StrScrtyp)) + "');"
                End If
                StrMsg += "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrMsg)
                ' Saves the final text, including any appended P038 resource, for later postbacks.
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If

        Catch
            Throw
        End Try
    End Function
    'User defined function to Set the Tag Value in the given XML
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        ' The first element named TagName anywhere in the document receives the current MSGVALUE
        ' content followed by value. With TagName set to MSGVALUE this appends, so "Saved." and "
        ' Continue?" become "Saved. Continue?". Because InnerXml is used, markup in value is
        ' parsed as XML. A missing tag leaves Nodes as Nothing, and the resulting exception is
        ' rethrown.
        Try
            Dim XMLDoc As XmlDocument = New XmlDocument()
            XMLDoc.XmlResolver = Nothing
            XMLDoc.LoadXml(XMLStr)
            Dim Nodes As XmlElement
            Nodes = XMLDoc.GetElementsByTagName(TagName).Item(0)
            Nodes.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            FnSetTagValue = XMLDoc.InnerXml()
        Catch
            Throw
        End Try
    End Function
    'Get the TagValue in the given XML
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        ' Returns the inner XML of the first element with that name at any depth, with markup
        ' kept, or "" when no such element exists.
        Try
            Dim XMLDoc As XmlDocument = New XmlDocument
            XMLDoc.XmlResolver = Nothing
            XMLDoc.LoadXml(Str)
            Dim xmlNodeList As XmlNodeList
            xmlNodeList = XMLDoc.GetElementsByTagName(TagName)
            If xmlNodeList.Count > 0 Then
                Return xmlNodeList.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Positions are 1-based. For "M|S|P", position 3 gives "P" and position 4 gives "". Split
    ''' replaces the declared five-element array, and a position below 1 reaches a negative index
    ''' and throws.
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
    ''' <summary>
    ''' Hands the session's UNQID, the menu id and the key fields to objUIFunctions and returns
    ''' whatever it gives back; the declared three-element array is replaced by that result.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrUnAuthVal(2) As String
            Dim StrUnqId As String
            StrUnqId = CStr(Session("UNQID"))
            StrUnAuthVal = objUIFunctions.FnGetUnAuthorizedId(StrUnqId, MenuId, KeyFields)
            Return StrUnAuthVal
        Catch
            Throw
        End Try
    End Function
End Class
