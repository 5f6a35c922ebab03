' Helpers for a web page that run toolbar actions, jump to another screen typed into a "get it"
' box, and turn an ERRMSG XML string into a client-side message box. A pipe-separated hidden field
' holds menu id, screen id, menu path and access rights, and FnRetPageHdnVal reads them by
' position. Toolbar actions check the operation tag kept in the ColnEntVar collections. If the tag
' is "V" they store state and redirect to the add page; otherwise they run the action in place.
' FnShowMsgPage loads StrRtnErrMsg, chooses button settings and registers a startup script that
' calls the client display function.
Imports DAL_CustInfo
Imports OM_CustInfo
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONOFRW
Imports WELNONOFRW.FRW

Partial Public Class UL_DSAgentCreation_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The branch follows the trimmed ToolTxt value: G, H or U. Any other value does nothing. A
    ''' True blnFrmShowMsg skips the audit insert only; the action still runs.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            ' The parts come from positions 1 to 4 of the hidden value, so "M1|S2|P|R" gives MID
            ' M1, SCR S2, MPT P and ACR R.
            Dim StrMnuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strMpt As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
                If ToolTxt.Value.Trim = "G" Then
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    ' In view mode ("V") the action is not run here. The choice goes into the
                    ' session under screen id plus "CALLED", the tag changes, and state is stored
                    ' before the redirect so the add page can read it. The False argument lets the
                    ' current request finish instead of ending it.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "G")
                        FnChangeColValues("evOprtnTag", "G")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' CHILD=YES is added to the query string only for child pages.
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAcr + "&MID=" + StrMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAcr + "&MID=" + StrMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        ' The tag is changed before the draft procedure runs, and state is stored
                        ' afterwards so the stored copy reflects the procedure's result.
                        FnChangeColValues("evOprtnTag", "G")
                        ProcGetDraftAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                ElseIf ToolTxt.Value.Trim = "H" Then
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    ' Same flow as the draft branch, using tag H and the history procedure.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "H")
                        FnChangeColValues("evOprtnTag", "H")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAcr + "&MID=" + StrMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAcr + "&MID=" + StrMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                ElseIf ToolTxt.Value.Trim = "U" Then
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    ' Same flow again, using tag U and the unauthorised-records procedure.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "U")
                        FnChangeColValues("evOprtnTag", "U")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAcr + "&MID=" + StrMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + StrAcr + "&MID=" + StrMnuId + "&SCR=" + strScrId + "&MPT=" + strMpt + "&SCRTYP=" + StrScrType, False)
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

    Private Function FnGetIt()
        Try
            ' The typed text is upper-cased and resolved against the current screen, user and job
            ' role.
            Dim StrGetIt As String = Request.Form("txtGetIt").ToUpper
            Dim ColResult As New Collection
            Dim strTmpQS As String
            ColResult = objUIFunctions.FnGetItCommon(StrGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), CStr(Session("evUsrId")), CStr(Session("evJobRole")))
            ' No result means nothing was found, so focus returns to the input box and no
            ' navigation happens.
            If IsNothing(ColResult) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session.Item("BtnTriggered") = "btnGetIt"
            ' -1 is the numeric form of True in VB, so this branch runs only when a target screen
            ' was resolved.
            If ColResult("HasValues") = -1 Then
                ' The hidden value is overwritten with the target's fields, in the same order
                ' FnRetPageHdnVal reads them, and restored once navigation is set up.
                strTmpQS = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = ColResult("MnuId") + "|"
                HdnPageQryStrVal.Value += ColResult("ScreenId") + "|"
                HdnPageQryStrVal.Value += ColResult("MenuPath") + "|"
                HdnPageQryStrVal.Value += ColResult("AccessRights")
                ' The session entry is acronym, type, mode and key fields joined by StrSeperator,
                ' stored under the target screen id plus "CALLED".
                Session.Item(ColResult("ScreenId") & "CALLED") = ColResult("ScrAcronym") + StrSeperator
                Session.Item(ColResult("ScreenId") & "CALLED") += ColResult("ScrType") + StrSeperator
                Session.Item(ColResult("ScreenId") & "CALLED") += ColResult("Mode") + StrSeperator
                Session.Item(ColResult("ScreenId") & "CALLED") += ColResult("KeyFields")
                Session.Item(ColResult("ScreenId") & "PrntTlBarAXN") = ColResult("Mode")

                ' When SplitLength is above 1, types EV and N open the page in a new window
                ' through a startup script, and EV also sets evScrType. Any other type, or a
                ' SplitLength of 1 or less, redirects instead.
                If ColResult("SplitLength") > 1 Then
                    Select Case UCase(ColResult("ScrType"))
                        Case "EV"
                            Session.Item("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", ColResult("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", ColResult("PageType"))
                        Case Else
                            Response.Redirect(ColResult("PageType"), False)
                    End Select
                Else
                    Response.Redirect(ColResult("PageType"), False)
                End If

                ' The original value is restored, so later code on this request sees the current
                ' page's own menu, screen, path and rights.
                HdnPageQryStrVal.Value = strTmpQS
            End If

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Every entry whose NAME matches is updated, not just the first. ColnEntVar must already be
    ''' assigned, because UBound is taken directly.
    ''' </summary>
    Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim jj, ind As Integer
            Dim TextInp As Object
            jj = UBound(ColnEntVar)
            For ind = 0 To jj
                If ColnEntVar(ind)("NAME") = ItemName Then
                    ' The old text is kept before removal because Append needs it, for example old
                    ' "AB" with value "C" becomes "ABC".
                    TextInp = ColnEntVar(ind)("INNERTEXT")
                    ColnEntVar(ind).Remove("INNERTEXT")
                    If Append = True Then
                        ' A Collection cannot update an item, so the item is removed and added
                        ' again under the same "INNERTEXT" key, which later lookups use.
                        ColnEntVar(ind).Add(TextInp + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(ind).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the INNERTEXT of the first entry whose NAME matches. It returns "" when the array is
    ''' Nothing or no entry matches.
    ''' </summary>
    Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim jj, ind As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                jj = UBound(ColnEntVar)
                For ind = 0 To jj
                    If ColnEntVar(ind)("NAME") = ItemName Then
                        FnRtnColValue = CStr(ColnEntVar(ind)("INNERTEXT"))
                        Exit Function
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The message type is matched regardless of case. Input without an
    ''' ERRMSG root raises an exception, because SelectSingleNode returns Nothing.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XmlDoc As New System.Xml.XmlDocument
            Dim XmlNod As System.Xml.XmlNode
            Dim Msg As Integer
            ' With no resolver, external resources referenced by the XML are not fetched while
            ' loading.
            XmlDoc.XmlResolver = Nothing
            XmlDoc.LoadXml(StrXML)
            XmlNod = XmlDoc.SelectSingleNode("ERRMSG")
            ' Only direct children of ERRMSG are counted. MsgType "Process" matches <process> and
            ' <PROCESS> alike.
            Msg = XmlNod.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count

            ' With no match the function keeps its default result of False.
            If Msg > 0 Then
                FnIsMsgTypeExist = True
            End If

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The values are assigned by position. The caller passes (StrBtnType, StrDefFocus, StrDefEvent), so BTNTYPE,
    ''' DEFFOCUS and DEFEVENT land in those variables in that order.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As System.Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XNode As System.Xml.XmlElement
            ' ERRMSG must contain MSGBOXSET with BTNTYPE, DEFFOCUS and DEFEVENT children. If a
            ' child is missing, Item returns Nothing and reading InnerText throws.
            XNode = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = XNode.Item("BTNTYPE").InnerText
            StrDefFocus = XNode.Item("DEFFOCUS").InnerText
            StrDefEvent = XNode.Item("DEFEVENT").InnerText
            XNode = Nothing
        Catch
            Throw
        End Try
    End Function
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try


            Dim msg As String
            Dim StrBtnType, StrDefEvent, StrDefFocus As String
            Dim XDoc As New System.Xml.XmlDocument
            Dim XEle As System.Xml.XmlNode
            Dim StrScrType As String
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            XEle = XDoc.SelectSingleNode("ERRMSG")
            Dim ConfirmMsg As String
            ' Settings inside the message override the defaults chosen by the action code below.
            If XEle.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    ' These actions show a plain message with a single ok button.
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    ' For C, A and E, a message that has a BRExceptions child gets resource text
                    ' P038 appended to MSGVALUE. The user then answers yes or no, with focus on
                    ' yes and the default event set to no.
                    Case "C", "A", "E"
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
                    ' For CN on a page with child pages, a separate confirmation text goes in as
                    ' the last argument of the display call. Any action not listed leaves the
                    ' settings as Nothing, which concatenates as empty text.
                    Case "CN"
                        If blnHasChildPage = True Then
                            ConfirmMsg = objTdll.FNReadResource("P039", strlang, "MSG")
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
            ' For action E with an empty MSGVALUE, no message is shown and FnRetriveFromDs runs
            ' instead, so no script is registered.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                ' The message and confirmation text are encoded so they fit inside single-quoted
                ' JavaScript literals.
                msg = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(ConfirmMsg) & "');"
                ' Process is checked before Validations, so a message with both only gets the
                ' after-action call. The screen type comes from ViewState; if ViewState has none,
                ' it is "Y" or "N" depending on whether the page has child pages.
                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then
                    If ViewState.Item("ScrType") <> Nothing Then
                        StrScrType = CStr(ViewState.Item("ScrType"))
                    Else
                        If blnHasChildPage = True Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    msg = msg + "FnAfterTBaction('" + Trim(StrScrType) + "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
                    ' After a validation message the toolbar value goes back to the previous
                    ' action, and the toolbar is rebuilt for the screen type.
                    ToolTxt.Value = CStr(ViewState.Item("PreTBAction"))
                    If ViewState.Item("ScrType") <> Nothing Then
                        StrScrType = CStr(ViewState.Item("ScrType"))
                    Else
                        If blnHasChildPage = True Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    msg = msg + "objTB.Build('" + Trim(StrScrType) + "');" + "objTB.fnChangeTBBtn('" + Trim(StrScrType) + "');"
                End If
                msg = msg + "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", msg)
                ' The message is kept in ViewState so it is still available on the next postback.
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XmlDoc As New System.Xml.XmlDocument
            Dim XmlEle As System.Xml.XmlElement
            XmlDoc.XmlResolver = Nothing
            XmlDoc.LoadXml(XMLStr)
            ' Only the first element with TagName is changed, and GetElementsByTagName searches
            ' the whole document.
            XmlEle = XmlDoc.GetElementsByTagName(TagName).Item(0)
            ' The prefix is always read from MSGVALUE, whatever TagName is, so with TagName
            ' MSGVALUE the value is appended. The text is set as InnerXml, so it must be
            ' well-formed markup or loading throws.
            XmlEle.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            Return XmlDoc.InnerXml
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the inner markup, not just the text, of the first element with the given name
    ''' anywhere in the document, or "" if there is none.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XmlDoc As New System.Xml.XmlDocument
            XmlDoc.XmlResolver = Nothing
            XmlDoc.LoadXml(Str)
            Dim Xnlst As System.Xml.XmlNodeList
            Xnlst = XmlDoc.GetElementsByTagName(TagName)
            If Xnlst.Count > 0 Then
                Return Xnlst.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The position is 1-based: "A|B|C|D" with 2 returns "B", and with 5 returns "" because only
    ''' four parts exist. A position of 0 or less throws.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim Arr(4) As String
            Arr = Split(Value, "|")
            If Arr.Length >= ForMenuOrScreenOrPathOrRights Then
                Return Arr(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The three-element local array is replaced by whatever the shared UI function returns for the
    ''' session id, menu id and key fields.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrArr(2) As String
            StrArr = objUIFunctions.FnGetUnAuthorizedId(CStr(Session("UNQID")), MenuId, KeyFields)
            Return StrArr
        Catch
            Throw
        End Try
    End Function

End Class
