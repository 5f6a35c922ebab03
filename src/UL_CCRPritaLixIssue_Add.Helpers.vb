' Runs the G, H and U toolbar actions, reads and writes named entries in ColnEntVar, builds the
' client message-box script from the ERRMSG XML held in StrRtnErrMsg, and handles the GetIt jump
' to another screen. Menu id, screen id, menu path and rights all come from the pipe-separated
' HdnPageQryStrVal, split by FnRetPageHdnVal. A toolbar action first reads evOprtnTag through
' FnRtnColValue. When that tag is "V", it changes the tag, saves state and redirects to
' StrAddPageName; otherwise it runs the action on this page. FnShowMsgPage expects StrRtnErrMsg to
' be set first and stores it in ViewState after registering its script.
Imports System.Web.UI.Page
Imports System.Web.UI
Imports System.Xml
Imports System.Web
Imports WELNONOFRW
Imports System.Collections.ObjectModel

Partial Public Class UL_CCRPritaLixIssue_Add
    Inherits System.Web.UI.Page


#Region " Page Level Variable Declaration "



#End Region

#Region " Screen Specific Variable Declaration "

#End Region

#Region "Toolbar Action"
    ''' <summary>
    ''' The branch comes from the trimmed ToolTxt value, and a value other than G, H or U does
    ''' nothing. When blnFrmShowMsg is True, the call comes from a message box and no audit row is
    ''' written.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrMenuId As String
            Dim StrScrId As String
            Dim StrMPath As String
            Dim StrAcr As String
            ' HdnPageQryStrVal holds "menu|screen|path|rights", so "M1|S2|P|R" gives StrMenuId
            ' "M1", StrScrId "S2", StrMPath "P" and StrAcr "R".
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            If ToolTxt.Value.Trim() = "G" Then
                If Not blnFrmShowMsg Then

                    ' Writes an audit row labelled GetDraft, dated today in
                    ' Global_asax.DateFormat, for the menu id from the hidden value.
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "GetDraft")
                End If
                ' With evOprtnTag "V", the draft is not fetched here. The session key screen id +
                ' "CALLED" records "G", and the request moves to StrAddPageName.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    ' The tag is changed before the collection is saved, so the stored entries and
                    ' session fields carry "G" to the redirected page.
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        ' Redirect with False does not end the response, so the Try block finishes
                        ' normally. Child pages add CHILD=YES to the query string.
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ' Outside "V", the draft is loaded on this page before the collection and
                    ' dataset fields are saved, so storage holds the fetched values.
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim() = "H" Then
                If Not blnFrmShowMsg Then

                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "History")
                End If

                ' Uses the same redirect-or-run pattern as the draft branch, with "H" and
                ' ProcGetHistoryAction.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim() = "U" Then
                If Not blnFrmShowMsg Then

                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                ' Uses the same pattern with "U" and ProcGetUnauthorised.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType, False)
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


#Region "Collection Entries Handling"
    ''' <summary>
    ''' Every entry whose NAME equals ItemName gets a new INNERTEXT, so duplicates all change and a
    ''' missing name changes nothing. The keyed item is removed and added again because a keyed
    ''' Collection item cannot be reassigned. With Append, old "AB" and value "C" give "ABC".
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim StrOldCollVal As Object
            Dim intColentCtr As Integer
            For intColentCtr = 0 To UBound(ColnEntVar)
                If ColnEntVar(intColentCtr)("NAME") = ItemName Then
                    StrOldCollVal = ColnEntVar(intColentCtr)("INNERTEXT")
                    ColnEntVar(intColentCtr).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(intColentCtr).Add(StrOldCollVal + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intColentCtr).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the INNERTEXT of the first entry named ItemName. It returns "" when ColnEntVar is
    ''' Nothing or no name matches, so a missing entry looks the same as an empty one.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim Ctr As Integer
            Dim StrFetchVal As String
            StrFetchVal = ""
            If Not IsNothing(ColnEntVar) Then
                For Ctr = 0 To UBound(ColnEntVar)
                    If ColnEntVar(Ctr)("NAME") = ItemName Then
                        StrFetchVal = ColnEntVar(Ctr)("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
            Return StrFetchVal
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "  Exception Message Handling  "
    ''' <summary>
    ''' Only direct children of the root are tested. The function returns its default False when
    ''' none match, and malformed XML throws from LoadXml.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim XDoc As New XmlDocument
        Dim XMLEle As XmlNode
        Dim MsgTypeObj As XmlNodeList
        Dim intMsgCount As Integer
        Try

            XDoc.LoadXml(StrXML)
            XMLEle = XDoc.SelectSingleNode("ERRMSG")
            MsgTypeObj = XMLEle.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']")
            intMsgCount = MsgTypeObj.Count
            If intMsgCount > 0 Then
                FnIsMsgTypeExist = True
            End If

        Catch
            Throw

        End Try
    End Function
    ''' <summary>
    ''' Fills the three ByRef strings from ERRMSG/MSGBOXSET. Each child element must exist, or
    ''' reading InnerText from Nothing throws.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XelePtr As XmlElement
            XelePtr = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = XelePtr.Item("BTNTYPE").InnerText
            StrDefFocus = XelePtr.Item("DEFFOCUS").InnerText
            StrDefEvent = XelePtr.Item("DEFEVENT").InnerText
            XelePtr = Nothing
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads StrRtnErrMsg, picks the buttons, focus and default event, and registers one startup
    ''' script that calls FnDispMsg. AfterTbAction lets a Process message continue the toolbar flow.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim XDoc As New XmlDocument
            Dim XNod As XmlNode
            Dim strmsg As String
            Dim StrBtnType As String
            Dim StrDefFocus As String
            Dim StrDefEvent As String
            Dim StrWhichChild As String
            Dim StrChildErrMsg As String

            XDoc.LoadXml(StrRtnErrMsg)
            XNod = XDoc.SelectSingleNode("ERRMSG")
            ' A MSGBOXSET element in the message overrides every action-based default below.
            If XNod.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                ' Most actions give a single OK button. An action not listed leaves the three
                ' settings Nothing, and they concatenate into the script as empty strings.
                Select Case Action
                    Case "F"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "V"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "D"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "N"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "M"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"

                    Case "R"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "H"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "G"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "U"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "PB"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "Z"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "AP"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A"
                        ' Element names match regardless of case. The root must be ERRMSG.
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            ' The P038 resource text is appended to the existing MSGVALUE, and the
                            ' user gets yes/no with focus on yes and no as the default event.
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"

                        End If

                    Case "E"
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"

                        End If
                    ' For CN on a page with a child page, the P039 text does not go into MSGVALUE.
                    ' It is passed as the separate last argument of FnDispMsg.
                    Case "CN"
                        If blnHasChildPage Then
                            StrChildErrMsg = objTdll.FNReadResource("P039", strlang, "MSG")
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
            ' An "E" action with an empty MSGVALUE shows nothing and calls FnRetriveFromDs
            ' instead. No script is registered and ViewState is not updated.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                Call FnRetriveFromDs()
                Exit Function
            End If
            ' Both message strings sit inside single-quoted JavaScript literals, so they are
            ' escaped. The three button settings are inserted as they are.
            strmsg = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrChildErrMsg) & "');"
            ' And does not short-circuit, so the Process check runs even when AfterTbAction is
            ' False. A message holding both Process and Validations takes only the Process branch.
            If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                ' The screen type comes from ViewState "ScrType" if set. Otherwise it is "Y" or
                ' "N", depending on blnHasChildPage.
                If Me.ViewState("ScrType") <> Nothing Then
                    StrWhichChild = ViewState("ScrType")
                Else
                    If blnHasChildPage Then
                        StrWhichChild = "Y"
                    Else
                        StrWhichChild = "N"
                    End If
                End If
                HdnScrType.Value = Trim(StrWhichChild)
                strmsg = strmsg & "FnAfterTBaction('" & Trim(StrWhichChild) & "');"
            ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                ' On a validation message, ToolTxt returns to the toolbar action stored before
                ' this one, and the toolbar is rebuilt for the screen type.
                ToolTxt.Value = Me.ViewState("PreTBAction")
                If Me.ViewState("ScrType") <> Nothing Then
                    StrWhichChild = ViewState("ScrType")
                Else
                    If blnHasChildPage Then
                        StrWhichChild = "Y"
                    Else
                        StrWhichChild = "N"
                    End If
                End If
                HdnScrType.Value = Trim(StrWhichChild)
                strmsg = strmsg & "objTB.Build('" & Trim(StrWhichChild) & "');" & "objTB.fnChangeTBBtn('" & Trim(StrWhichChild) & "');"

            End If
            strmsg = strmsg & "</SCRIPT>"
            ' RegisterStartupScript keeps one script per key, so only one "ErrorMsg" script is
            ' emitted per request.
            RegisterStartupScript("ErrorMsg", strmsg)
            Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets the first TagName element's InnerXml to the current MSGVALUE content plus value, and
    ''' always reads MSGVALUE whatever TagName is.
    ''' "&lt;ERRMSG&gt;&lt;MSGVALUE&gt;Err.&lt;/MSGVALUE&gt;&lt;/ERRMSG&gt;" with " X" gives
    ''' MSGVALUE "Err. X". Markup inside value is parsed as XML.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim xDoc As New XmlDocument
            Dim Element As XmlElement
            xDoc.LoadXml(XMLStr)
            Element = xDoc.GetElementsByTagName(TagName).Item(0)
            Element.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return xDoc.InnerXml
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the InnerXml of the first element with this exact, case-sensitive name at any depth,
    ''' or "" when there is none.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim xDoc As XmlDocument
        Dim nodelist As XmlNodeList
        Try
            xDoc = New XmlDocument
            xDoc.LoadXml(Str)
            nodelist = xDoc.GetElementsByTagName(TagName)
            If nodelist.Count > 0 Then
                Return nodelist.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Splits on "|" and uses a 1-based position, so "A|B|C" gives "C" for 3 and "" for 4. A
    ''' position of 0 or less passes the length test and then throws on the index. The sized array
    ''' is replaced by the Split result.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim HdnArr(4) As String
            HdnArr = Split(Value, "|")
            If HdnArr.Length >= ForMenuOrScreenOrPathOrRights Then
                Return HdnArr(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the array from objUIFunctions for the session's UNQID, menu id and key fields. The
    ''' sized array is replaced by that result.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrUnAuthId(2) As String
            Dim StrEvUnqId As String
            StrEvUnqId = Session("UNQID")
            StrUnAuthId = objUIFunctions.FnGetUnAuthorizedId(StrEvUnqId, MenuId, KeyFields)
            Return StrUnAuthId
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetIt()
        Try
            ' The typed GetIt code is upper-cased before lookup. It is resolved for the current
            ' screen id, user and job role.
            Dim strGetIt As String = Request.Form("txtGetIt").ToUpper()
            Dim CollGtItFlds As New Collection
            CollGtItFlds = objUIFunctions.FnGetItCommon(strGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            ' A Nothing result means no target, so focus returns to the GetIt box and nothing else
            ' changes.
            If IsNothing(CollGtItFlds) Then
                Me.SetFocus("txtGetIt")
                Exit Function
            Else
                Session("BtnTriggered") = "btnGetIt"
            End If
            ' HasValues -1 is the integer form of True in Visual Basic.
            If CollGtItFlds.Item("HasValues") = -1 Then
                ' The hidden value is briefly set to the target's "menu|screen|path|rights" while
                ' redirecting. It is then restored at the end, so this page keeps its own value
                ' when it renders.
                Dim StrLastPageAndMenuId As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = CollGtItFlds.Item("MnuId") + "|"
                HdnPageQryStrVal.Value += CollGtItFlds.Item("ScreenId") + "|"
                HdnPageQryStrVal.Value += CollGtItFlds.Item("MenuPath") + "|"
                HdnPageQryStrVal.Value += CollGtItFlds.Item("AccessRights")
                ' Builds the target screen's "CALLED" session entry as acronym, screen type, mode
                ' and key fields, joined by StrSeperator. The mode is also saved as that screen's
                ' parent toolbar action.
                Session.Item(CollGtItFlds.Item("ScreenId") & "CALLED") = CollGtItFlds.Item("ScrAcronym") + StrSeperator
                Session.Item(CollGtItFlds.Item("ScreenId") & "CALLED") += CollGtItFlds.Item("ScrType") + StrSeperator
                Session.Item(CollGtItFlds.Item("ScreenId") & "CALLED") += CollGtItFlds.Item("Mode") + StrSeperator
                Session.Item(CollGtItFlds.Item("ScreenId") & "CALLED") += CollGtItFlds.Item("KeyFields")
                Session.Item(CollGtItFlds.Item("ScreenId") & "PrntTlBarAXN") = CollGtItFlds.Item("Mode")
                ' With SplitLength above 1, screen types EV and N open the target through a
                ' startup script taken from PageType, and EV also sets evScrType. Other types, or
                ' a SplitLength of 1 or less, redirect.
                If CollGtItFlds.Item("SplitLength") > 1 Then
                    Select Case UCase(CollGtItFlds.Item("ScrType"))
                        Case "EV"

                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", CollGtItFlds.Item("PageType"))
                        Case "N"

                            RegisterStartupScript("OpenNewWindow", CollGtItFlds.Item("PageType"))
                        Case Else
                            ' Redirect with False lets execution reach the restore of the hidden
                            ' value below.
                            Response.Redirect(CollGtItFlds.Item("PageType"), False)
                    End Select
                Else
                    Response.Redirect(CollGtItFlds.Item("PageType"), False)
                End If
                HdnPageQryStrVal.Value = StrLastPageAndMenuId
            End If
        Catch
            Throw
        End Try
    End Function

End Class
