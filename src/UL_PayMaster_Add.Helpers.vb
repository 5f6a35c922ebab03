' Helpers for a pay master add page: toolbar actions, "GetIt" navigation, name-keyed access to the
' entity field collections, and building the client script that shows server messages. Most
' routines read the pipe-delimited hidden field HdnPageQryStrVal, whose positions are menu id,
' screen id, menu path and access rights, through FnRetPageHdnVal. Toolbar and GetIt flows pass
' state to the next page through Session keys of the form "<ScreenId>CALLED". The message routines
' parse the ERRMSG XML held in StrRtnErrMsg and choose button settings from it, or from the action
' code when it has no MSGBOXSET.
#Region "Imports"
Imports System.Xml
#End Region

Partial Public Class UL_PayMaster_Add
    Inherits System.Web.UI.Page

#Region "Toolbar Action"

    ''' <summary>
    ''' The branch is chosen from the trimmed ToolTxt value: "G" (draft), "H" (history) or "U"
    ''' (unauthorised); any other value does nothing. Each branch follows the same pattern and
    ''' differs only in its letter, audit label and the routine it runs.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim strMenuId, strScrId, StrAcr, StrMPT As String
            ' Pipe positions are 1-based; for "M1|S9|P|R", strMenuId is "M1", strScrId "S9",
            ' StrMPT "P" and StrAcr "R".
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim = "G" Then ' GetDraft
                If Not (blnFrmShowMsg) Then
                    ' The audit row is written only when the call does not come from the
                    ' message-box path (blnFrmShowMsg False); it carries the menu id and today's
                    ' date in the application date format.
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                ' In view mode ("V") the action is not run here: the letter is saved under
                ' "<scrId>CALLED", the operation tag is switched, state is stored and the add page
                ' is requested again with the same query values.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId & "CALLED", "G")
                    Me.FnChangeColValues("evOprtnTag", "G")
                    ' The tag is changed before the storage and session calls so that what they
                    ' save already carries the new operation tag.
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        ' Passing False to Redirect does not end the request, so the Catch below
                        ' is not triggered by a thread abort; CHILD=YES is added only for child
                        ' pages.
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    ' Outside view mode the tag is set first so ProcGetDraftAction runs with
                    ' operation "G", then the resulting state is stored.
                    Me.FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then ' History
                If Not (blnFrmShowMsg) Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                ' Same view-mode test as the draft branch, with "H" recorded for the reloaded
                ' page.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId & "CALLED", "H")
                    Me.FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    Me.FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf ToolTxt.Value.Trim = "U" Then 'Un Authorised

                If Not (blnFrmShowMsg) Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                ' Same pattern again, recording "U" for unauthorised records.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId & "CALLED", "U")
                    Me.FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    Me.FnChangeColValues("evOprtnTag", "U")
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

#Region "GetIt"

    ''' <summary>
    ''' Reads the posted txtGetIt box in upper case and asks objUIFunctions to resolve it to a
    ''' screen for the current user and job role, then redirects or opens a window for it.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim strTxtGetIt As String
            Dim colGetItResults As Collection
            Dim StrHdnValue As String
            strTxtGetIt = Me.Request.Form("txtGetIt").ToUpper
            colGetItResults = New Collection
            colGetItResults = objUIFunctions.FnGetItCommon(strTxtGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            ' A Nothing result leaves the page as it is except for focus on the box; BtnTriggered
            ' is not set in that case.
            If IsNothing(colGetItResults) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"
            ' HasValues is compared with -1, the integer value of True in VB.
            If colGetItResults.Item("HasValues") = -1 Then
                ' The hidden field is overwritten only while the target screen's values are built,
                ' then restored from StrHdnValue after the redirect or script is queued.
                StrHdnValue = HdnPageQryStrVal.Value
                ' Builds "MnuId|ScreenId|MenuPath|AccessRights", the layout FnRetPageHdnVal reads.
                Me.HdnPageQryStrVal.Value = colGetItResults.Item("MnuId") + "|"
                Me.HdnPageQryStrVal.Value += colGetItResults.Item("ScreenId") + "|"
                Me.HdnPageQryStrVal.Value += colGetItResults.Item("MenuPath") + "|"
                Me.HdnPageQryStrVal.Value += colGetItResults.Item("AccessRights")     'Access Rights
                ' The target screen receives acronym, screen type, mode and key fields joined by
                ' StrSeperator under "<ScreenId>CALLED", and the mode alone under
                ' "<ScreenId>PrntTlBarAXN".
                Session.Item(colGetItResults.Item("ScreenId") & "CALLED") = colGetItResults.Item("ScrAcronym") + StrSeperator
                Session.Item(colGetItResults.Item("ScreenId") & "CALLED") += colGetItResults.Item("ScrType") + StrSeperator
                Session.Item(colGetItResults.Item("ScreenId") & "CALLED") += colGetItResults.Item("Mode") + StrSeperator
                Session.Item(colGetItResults.Item("ScreenId") & "CALLED") += colGetItResults.Item("KeyFields")
                Session.Item(colGetItResults.Item("ScreenId") & "PrntTlBarAXN") = colGetItResults.Item("Mode")
                ' When SplitLength exceeds 1, types "EV" and "N" open a new window through a
                ' startup script ("EV" also sets evScrType); every other case redirects in the
                ' same window.
                If colGetItResults.Item("SplitLength") > 1 Then
                    Select Case UCase(colGetItResults.Item("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", colGetItResults.Item("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", colGetItResults.Item("PageType"))
                        Case Else
                            Response.Redirect(colGetItResults.Item("PageType"), False)
                    End Select
                Else
                    Response.Redirect(colGetItResults.Item("PageType"), False)
                End If
                ' Reached even after a redirect because Redirect was called with False, so the
                ' page's own hidden value is always put back.
                HdnPageQryStrVal.Value = StrHdnValue
            End If
        Catch
            Throw
        End Try
    End Function
#End Region


    ''' <summary>
    ''' Updates INNERTEXT in every ColnEntVar entry whose NAME matches, not just the first; with
    ''' Append the new text is added to the old, e.g. "AB" plus "C" gives "ABC". ColnEntVar must be
    ''' set, since UBound of Nothing throws.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim I As Integer
            Dim IsValues As Object
            For I = 0 To UBound(ColnEntVar)
                If ColnEntVar(I).Item("NAME") = ItemName Then
                    IsValues = ColnEntVar(I).Item("INNERTEXT")
                    ' A VB Collection cannot replace an item in place, so the keyed item is
                    ' removed and re-added under the same "INNERTEXT" key.
                    ColnEntVar(I).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(I).Add(IsValues + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(I).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Returns the INNERTEXT of the first entry whose NAME matches, or "" when ColnEntVar is
    ''' Nothing or no name matches.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim I As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                For I = 0 To UBound(ColnEntVar)
                    If ColnEntVar(I).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(I).Item("INNERTEXT")
                        Exit Function
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The tag match ignores case. Returns
    ''' False when no such child exists under ERRMSG. A missing ERRMSG root throws.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim i As Integer
        Dim VarXMLNde As XmlNode
        Try
            Dim XMLDoc As New Xml.XmlDocument
            ' With XmlResolver set to Nothing, no external DTDs or entities are fetched while the
            ' string is loaded.
            XMLDoc.XmlResolver = Nothing
            XMLDoc.LoadXml(StrXML)
            VarXMLNde = XMLDoc.SelectSingleNode("ERRMSG")
            ' translate() upper-cases each child element name so it can be compared with
            ' UCase(MsgType); a child named "process" matches MsgType "Process".
            i = VarXMLNde.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If i > 0 Then
                Return True
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Copies BTNTYPE, DEFFOCUS and DEFEVENT under ERRMSG/MSGBOXSET into the three ByRef arguments;
    ''' a missing element makes .InnerText throw. FnShowMsgPage calls it only after finding
    ''' MSGBOXSET.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim MsgNde As Xml.XmlElement
            MsgNde = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = MsgNde.Item("BTNTYPE").InnerText
            StrDefFocus = MsgNde.Item("DEFFOCUS").InnerText
            StrDefEvent = MsgNde.Item("DEFEVENT").InnerText
            MsgNde = Nothing
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Turns StrRtnErrMsg into a FnDispMsg client call, picks buttons, focus and default event,
    ''' adds a follow-up toolbar call for Process or Validations messages, registers the script
    ''' under "ErrorMsg" and keeps the message in ViewState.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim VarXMLNde As Xml.XmlNode
            Dim asgnScript As String
            Dim StrBtnType, StrDefFocus, StrDefEvent, StrChildMsg, StrScrType As String
            Dim XMLDoc As New Xml.XmlDocument
            XMLDoc.XmlResolver = Nothing
            XMLDoc.LoadXml(StrRtnErrMsg)

            VarXMLNde = XMLDoc.SelectSingleNode("ERRMSG")
            If VarXMLNde.SelectNodes("MSGBOXSET").Count > 0 Then
                Me.FnMsgBoxSettings(XMLDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                ' Without MSGBOXSET the buttons come from the action code; unlisted codes leave
                ' all three settings Nothing.
                Select Case Action
                    Case "F", "V", "D"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        '[PB] PostBack;
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        ' For save-type actions ("C", "A", "E") a BRExceptions message gets
                        ' resource P038 appended to its MSGVALUE and becomes a yes/no prompt whose
                        ' default event is "no".
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) = True Then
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
                        ' StrChildMsg stays Nothing for every other path and goes into the script
                        ' as an empty argument.
                        If blnHasChildPage = True Then ' We should show this message only when the Screen has HasChildScreens= 'Y'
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
            ' An edit with an empty MSGVALUE shows no message: FnRetriveFromDs runs and no script
            ' is registered. Because "And" evaluates both sides, the XML is parsed here for every
            ' action.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                Me.FnRetriveFromDs()
                Exit Function
            End If
            ' JavaScriptStringEncode escapes quotes and line breaks so the XML and child message
            ' can sit inside single-quoted JavaScript literals.
            asgnScript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrChildMsg) & "');"

            ' A Process message after a toolbar action adds FnAfterTBaction; the screen type comes
            ' from ViewState "ScrType" when present, else "Y" or "N" from blnHasChildPage.
            If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                If Me.ViewState("ScrType") <> Nothing Then
                    StrScrType = CStr(Me.ViewState("ScrType"))
                Else
                    If blnHasChildPage = True Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If
                End If
                Me.HdnScrType.Value = Trim(StrScrType)
                asgnScript = asgnScript & "FnAfterTBaction('" & Trim(StrScrType) & "');"
            ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                ToolTxt.Value = CStr(Me.ViewState("PreTBAction"))
                If Me.ViewState("ScrType") <> Nothing Then
                    StrScrType = CStr(Me.ViewState("ScrType"))
                Else
                    If blnHasChildPage = True Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If
                End If
                Me.HdnScrType.Value = Trim(StrScrType)

                asgnScript = asgnScript & "objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
            End If

            asgnScript = asgnScript & "</SCRIPT>"
            Me.RegisterStartupScript("ErrorMsg", asgnScript)
            ' Kept in ViewState so the message, including any appended P038 text, is available on
            ' the next postback.
            Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Sets the first element named TagName to the current MSGVALUE content followed by value, so
    ''' with TagName "MSGVALUE" it appends. InnerXml parses the result as markup, and a missing tag
    ''' leaves Element Nothing and throws.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XMLDoc As New Xml.XmlDocument
            XMLDoc.XmlResolver = Nothing
            XMLDoc.LoadXml(XMLStr)
            Dim Element As Xml.XmlElement
            Element = XMLDoc.GetElementsByTagName(TagName).Item(0)
            Element.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            FnSetTagValue = XMLDoc.InnerXml
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the inner markup of the first element with that name at any depth, or "" when none
    ''' exists; the result is markup, not decoded text.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim objDoc As New Xml.XmlDocument
            objDoc.XmlResolver = Nothing
            objDoc.LoadXml(Str)
            Dim xEle As Xml.XmlNodeList
            xEle = objDoc.GetElementsByTagName(TagName)
            If xEle.Count > 0 Then
                FnGetTagValue = xEle(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
        Catch
            Throw
        End Try
    End Function

    '================ Custom Function===============================

#Region "Get UnAuthorized Item Ids"
    ''' <summary>
    ''' Passes the session UNQID with the menu id and key fields; the three-slot array is replaced
    ''' by whatever array the call returns.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim ArrUnAuthId(2) As String
            Dim UnqId As String
            UnqId = Session("UNQID")
            ArrUnAuthId = objUIFunctions.FnGetUnAuthorizedId(UnqId, MenuId, KeyFields)
            Return ArrUnAuthId
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Strips the value specific to the page/screen or menu, from query string"
    ''' <summary>
    ''' Position is 1-based: for "M1|S9|P|R", 2 returns "S9" and 5 returns "". ReDim is overwritten
    ''' by Split, and position 0 would index -1 and throw.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim strScrMode() As String
            ReDim strScrMode(4)
            strScrMode = Split(Value, "|")
            If strScrMode.Length >= ForMenuOrScreenOrPathOrRights Then
                Return CStr(strScrMode(ForMenuOrScreenOrPathOrRights - 1))
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region


End Class
