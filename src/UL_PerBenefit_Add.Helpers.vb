' Code-behind helpers for a Web Forms page that run the G, H and U toolbar actions, jump to
' another screen from the txtGetIt box, display messages carried in an ERRMSG XML string, and read
' or change values in the entity collection array ColnEntVar. Menu id, screen id, menu path and
' access rights travel together in HdnPageQryStrVal as one pipe-delimited string, which
' FnRetPageHdnVal splits by position. Each ColnEntVar entry is a Collection keyed "NAME" and
' "INNERTEXT", and the operation tag evOprtnTag stored there decides whether a toolbar action
' redirects or runs on the current page. FnShowMsgPage reads the message XML in StrRtnErrMsg and
' chooses dialog buttons, then writes a startup script that shows the message and may rebuild the
' toolbar.
Imports System.Web.UI
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Configuration
Imports System.Xml
Imports System.Data.Common
Imports System.Web.UI.HtmlControls
Imports System.Xml.XPath
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTDeveloper

Partial Public Class UL_PerBenefit_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Branches on the trimmed ToolTxt value, not on Action. Passing blnFrmShowMsg True skips the
    ''' audit insert; any ToolTxt value other than G, H or U does nothing.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            '''Performs G,H and U toolbar actions
            Dim Mnu_Id As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim Scr_Id As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim Mnu_Path As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim AccRights As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            If ToolTxt.Value.Trim = "G" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                ' When the tag is "V", the action is recorded in Session under the screen id plus
                ' "CALLED" and the page redirects to StrAddPageName. Otherwise the action
                ' procedure runs on this page.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' Session.Add replaces any value already held under this key, so only the
                    ' latest action is kept.
                    Session.Add(Scr_Id & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    ' State is stored before the redirect so the stored entity values already
                    ' carry the new tag "G".
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        ' Redirect with False does not end the response, so execution continues
                        ' and the Try block ends normally. CHILD=YES is appended only for child
                        ' pages.
                        Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & Mnu_Id & "&SCR=" & Scr_Id & "&MPT=" & Mnu_Path & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & Mnu_Id & "&SCR=" & Scr_Id & "&MPT=" & Mnu_Path & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    ' The tag is changed before ProcGetDraftAction runs. The two storage calls
                    ' then save whatever that procedure left.
                    Call FnChangeColValues("evOprtnTag", "G")
                    Call ProcGetDraftAction()
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(Scr_Id & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & Mnu_Id & "&SCR=" & Scr_Id & "&MPT=" & Mnu_Path & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & Mnu_Id & "&SCR=" & Scr_Id & "&MPT=" & Mnu_Path & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    Call FnChangeColValues("evOprtnTag", "H")
                    Call ProcGetHistoryAction()
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(Scr_Id & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & Mnu_Id & "&SCR=" & Scr_Id & "&MPT=" & Mnu_Path & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & Mnu_Id & "&SCR=" & Scr_Id & "&MPT=" & Mnu_Path & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    Call FnChangeColValues("evOprtnTag", "U")
                    Call ProcGetUnauthorised()
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Asks objUIFunctions.FnGetItCommon to resolve the uppercased text for this screen, user and
    ''' job role, then navigates to the screen it returns. A Nothing result only puts focus back on
    ''' the box.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim StrSrc As String
            Dim colGetItResults As Collection
            StrSrc = Request.Form("txtGetIt").ToUpper()
            colGetItResults = New Collection
            colGetItResults = objUIFunctions.FnGetItCommon(StrSrc, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))

            If IsNothing(colGetItResults) Then
                Call SetFocus("txtGetIt")
                Exit Function
            End If

            Session("BtnTriggered") = "btnGetIt"
            ' -1 is the numeric value of True in VB, so this branch runs when the lookup reports
            ' values.
            If colGetItResults("HasValues") = -1 Then
                Dim ScrVal As String
                ' The current pipe string is saved so it can be put back at the end, after it has
                ' been briefly replaced by the target screen's menu data.
                ScrVal = Me.HdnPageQryStrVal.Value

                Me.HdnPageQryStrVal.Value = colGetItResults("MnuId") + "|"
                Me.HdnPageQryStrVal.Value += colGetItResults("ScreenId") + "|"
                Me.HdnPageQryStrVal.Value += colGetItResults("MenuPath") + "|"
                Me.HdnPageQryStrVal.Value += colGetItResults("AccessRights")

                ' Builds the target's CALLED entry as ScrAcronym, ScrType, Mode and KeyFields
                ' joined by StrSeperator, with no separator after KeyFields. Mode is also stored
                ' separately as the parent toolbar action.
                Session.Item(colGetItResults("ScreenId") & "CALLED") = colGetItResults("ScrAcronym") + StrSeperator
                Session.Item(colGetItResults("ScreenId") & "CALLED") = Session.Item(colGetItResults("ScreenId") & "CALLED") + (colGetItResults("ScrType") + StrSeperator)
                Session.Item(colGetItResults("ScreenId") & "CALLED") = Session.Item(colGetItResults("ScreenId") & "CALLED") + (colGetItResults("Mode") + StrSeperator)
                Session.Item(colGetItResults("ScreenId") & "CALLED") = Session.Item(colGetItResults("ScreenId") & "CALLED") + colGetItResults("KeyFields")
                Session.Item(colGetItResults("ScreenId") & "PrntTlBarAXN") = colGetItResults("Mode")
                ' With SplitLength above 1, types EV and N open PageType through a startup script,
                ' EV also setting evScrType. Every other case redirects to PageType.
                If colGetItResults("SplitLength") > 1 Then
                    Select Case UCase(colGetItResults("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            Call RegisterStartupScript("OpenNewWindow", colGetItResults("PageType"))
                        Case "N"
                            Call RegisterStartupScript("OpenNewWindow", colGetItResults("PageType"))
                        Case Else
                            Response.Redirect(colGetItResults("PageType"), False)
                    End Select
                Else
                    Response.Redirect(colGetItResults("PageType"), False)
                End If
                ' Runs even after a redirect because Redirect was called with False, so this page
                ' keeps its own menu data.
                Me.HdnPageQryStrVal.Value = ScrVal
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Collection items cannot be overwritten in place, so INNERTEXT is removed and re-added for
    ''' every entry whose NAME matches. The loop does not stop at the first match. With Append, "AB"
    ''' plus "C" gives "ABC".
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim intCount As Integer, intCounter As Integer
            Dim vlInnerText As Object
            ' UBound raises when ColnEntVar is Nothing; this method has no Nothing check, unlike
            ' FnRtnColValue.
            intCount = UBound(ColnEntVar)
            For intCounter = 0 To intCount
                If ColnEntVar(intCounter).Item("NAME") = ItemName Then
                    vlInnerText = ColnEntVar(intCounter).Item("INNERTEXT")
                    ColnEntVar(intCounter).Remove("INNERTEXT")
                    If Append = True Then
                        Call ColnEntVar(intCounter).Add(vlInnerText + ItemValue, "INNERTEXT")
                    Else
                        Call ColnEntVar(intCounter).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the INNERTEXT of the first entry whose NAME matches. Returns "" when nothing matches
    ''' or ColnEntVar is Nothing.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            Dim intCount As Integer, intCounter As Integer
            If Not IsNothing(ColnEntVar) Then
                intCount = UBound(ColnEntVar)
                For intCounter = 0 To intCount
                    If ColnEntVar(intCounter).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(intCounter).Item("INNERTEXT")
                        Exit Function
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' True only when the ERRMSG root has a direct child named MsgType; the match ignores case.
    ''' A document without ERRMSG raises an exception.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim XMLDoc As XmlDocument
        Dim RootNode, RTNMsgNode As XmlNode
        Dim TotRTNMsgNode As Integer
        Try
            XMLDoc = New XmlDocument
            ' With no resolver, LoadXml does not fetch external DTDs or entities.
            XMLDoc.XmlResolver = Nothing
            XMLDoc.LoadXml(StrXML)
            RootNode = XMLDoc.SelectSingleNode("ERRMSG")
            ' translate uppercases each child element name so it can be compared with
            ' UCase(MsgType). For example, "Validations" matches a <validations> element. When the
            ' count is 0, the function falls through and returns the default False.
            TotRTNMsgNode = RootNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If TotRTNMsgNode > 0 Then
                Return True
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies BTNTYPE, DEFFOCUS and DEFEVENT under ERRMSG/MSGBOXSET into the ByRef arguments. A
    ''' missing child element makes Item return Nothing, and reading InnerText then raises.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim XRoot As XmlNode, XElmt As XmlElement
        Try
            XRoot = XDoc.SelectSingleNode("ERRMSG")
            XElmt = XRoot.Item("MSGBOXSET")
            StrBtnType = XElmt.Item("BTNTYPE").InnerText
            StrDefFocus = XElmt.Item("DEFFOCUS").InnerText
            StrDefEvent = XElmt.Item("DEFEVENT").InnerText
            XElmt = Nothing
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Parses StrRtnErrMsg and picks button type, default focus and default event, either from
    ''' MSGBOXSET or from Action. It then reloads data for an empty edit message, or registers a
    ''' FnDispMsg script.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim XDoc As XmlDocument
        Dim XRoot As XmlNode
        Dim StrMsgBox As String, StrScrType As String
        Dim StrDefEvent As String, StrDefFocus As String, StrBtnType As String, StrChildMsg As String
        Dim blnHasValidations As Boolean
        Try
            '''Displays the Error/Information/Validation/Confirmation message and raises the required events
            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            XRoot = XDoc.SelectSingleNode("ERRMSG")

            If XRoot.SelectNodes("MSGBOXSET").Count > 0 Then
                'If Msg Box Setting Tag is Available In Xml Then, pick Button Type, Default Focus,Default Event From The Xml  
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                'if message box setting not available in XML then set the default values
                Select Case Action
                    ' Action codes not listed in any Case leave the three strings Nothing.
                    ' JavaScriptStringEncode turns those into empty strings in the script.
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        ' For C, A and E, a BRExceptions element makes the text of resource P038
                        ' get appended to MSGVALUE, and the dialog becomes yes/no with focus on
                        ' yes and default no.
                        blnHasValidations = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If blnHasValidations = True Then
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
                        ' For CN on a page with child pages, the P039 text is passed as the last
                        ' FnDispMsg argument with a yes/no dialog.
                        If blnHasChildPage Then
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

            ' VB And does not short-circuit, so MSGVALUE is parsed even when Action is not "E". An
            ' edit with no message text calls FnRetriveFromDs and leaves ViewState unchanged.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                Call FnRetriveFromDs()
            Else
                ' Each value is JavaScript-encoded so quotes inside the message XML cannot end the
                ' quoted literals. The script tag stays open until the optional toolbar calls are
                ' appended.
                StrMsgBox = "<SCRIPT language='javascript'>" & "FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & HttpUtility.JavaScriptStringEncode(StrBtnType) & "', 'Alert',true,'" & HttpUtility.JavaScriptStringEncode(StrDefFocus) & "','" & HttpUtility.JavaScriptStringEncode(StrDefEvent) & "','" & HttpUtility.JavaScriptStringEncode(StrChildMsg) & "');"
                ' After a toolbar action that returned a Process message, the screen type comes
                ' from ViewState, or is "Y" or "N" depending on blnHasChildPage. It is stored in
                ' HdnScrType and passed to FnAfterTBaction.
                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then
                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrMsgBox = StrMsgBox & "FnAfterTBaction('" & Trim(StrScrType) & "');"
                Else
                    If FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
                        ' On validation messages, ToolTxt goes back to the action saved in
                        ' ViewState("PreTBAction") and the toolbar is rebuilt for the screen type.
                        ToolTxt.Value = ViewState("PreTBAction")
                        If ViewState("ScrType") <> Nothing Then
                            StrScrType = ViewState("ScrType")
                        Else
                            If blnHasChildPage = True Then
                                StrScrType = "Y"
                            Else
                                StrScrType = "N"
                            End If
                        End If
                        HdnScrType.Value = Trim(StrScrType)
                        StrMsgBox = StrMsgBox + "objTB.Build('" + Trim(StrScrType) & "');" + "objTB.fnChangeTBBtn('" + Trim(StrScrType) & "');"
                    End If
                End If
                StrMsgBox = StrMsgBox & "</SCRIPT>"
                Call RegisterStartupScript("ErrorMsg", StrMsgBox)
                ' The shown message XML is kept in ViewState so it survives the postback.
                ViewState.Item("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets the first TagName element's inner XML to the current MSGVALUE content followed by
    ''' value. With TagName "MSGVALUE", "Saved." plus " Continue?" gives "Saved. Continue?". value
    ''' is parsed as markup, so malformed markup raises. A missing element makes Item(0) Nothing and
    ''' the assignment raises.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim XDoc As XmlDocument
        Dim TagNode As XmlElement
        Try
            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(XMLStr)
            TagNode = XDoc.GetElementsByTagName(TagName).Item(0)
            TagNode.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return XDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Searches the whole document and returns the inner XML of the first element with this name,
    ''' or "" when there is none. Malformed XML raises from LoadXml.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim XDoc As XmlDocument
        Dim TagNode As XmlNodeList
        Try
            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(Str)
            TagNode = XDoc.GetElementsByTagName(TagName)
            If TagNode.Count > 0 Then
                Return TagNode(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Index is 1-based. For "10|20|P|RW", 2 returns "20" and 5 returns "" because Split yields
    ''' only four parts. An index of 0 or less raises.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Dim PageHidVal(4) As String
        Try
            PageHidVal = Split(Value, "|")
            If PageHidVal.Length >= ForMenuOrScreenOrPathOrRights Then
                Return PageHidVal(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Passes the session UNQID with the menu id and key fields to
    ''' objUIFunctions.FnGetUnAuthorizedId and returns its array unchanged. There is no declared
    ''' return type, so the result is typed Object.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Dim ArrUnAuthId(2) As String
        Dim strUNQID As String
        Try
            strUNQID = Session("UNQID")
            ArrUnAuthId = objUIFunctions.FnGetUnAuthorizedId(strUNQID, MenuId, KeyFields)
            Return ArrUnAuthId
        Catch
            Throw
        End Try
    End Function

End Class
