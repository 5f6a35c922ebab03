' Page helpers that run the get-draft, history and unauthorised toolbar actions, jump to another
' screen from the "get it" box, read and change values in the entity-variable array ColnEntVar,
' and turn the ERRMSG message XML in StrRtnErrMsg into a client-side message box script. Much of
' the shared state lives in the hidden field HdnPageQryStrVal, whose pipe-separated positions hold
' the menu id, screen id, menu path and access rights, and which FnRetPageHdnVal splits for the
' other methods. Session entries keyed by screen id plus "CALLED" carry the requested action or
' target details to the next page. The toolbar methods change evOprtnTag through FnChangeColValues
' before calling the storage routines, so those routines run with the new tag already in place.
Imports System.Xml
Imports System.IO
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TTDataAccess
Imports WELNONOFRW.FRW
Imports OM_CustInfo.OM
Imports WELNONO.FRW

Partial Public Class UL_Transfer_Add
    Inherits System.Web.UI.Page

#Region " Updating FnGHUToolBarAction"
    ''' <summary>
    ''' Branches on the trimmed ToolTxt value, not on Action. When evOprtnTag is "V", the letter is
    ''' saved in Session under the screen id plus "CALLED", the tag is changed, the state is stored,
    ''' and the browser is sent to StrAddPageName with the query string rebuilt from the hidden
    ''' field. For any other tag, the matching load routine runs on the current page instead. Any
    ''' other ToolTxt value does nothing.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrScrAc As String
            ' Positions in the hidden field are 1 = menu id, 2 = screen id, 3 = menu path and 4 =
            ' access rights, the same order FnGetIt writes them in. Position 4 is sent as ACR in
            ' the redirect.
            Dim StrMId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrMPT As String
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrScrAc = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            Select Case ToolTxt.Value.Trim()
                Case "G"
                    ' The audit row is skipped when the call comes with blnFrmShowMsg set to True,
                    ' so the same action is not audited twice.
                    If blnFrmShowMsg <> True Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' For screen id "S01" this sets Session("S01CALLED") = "G". Session.Add
                        ' overwrites an existing key, so the entry always holds the latest
                        ' request.
                        Session.Add(StrScrId & "CALLED", "G") 'Storing Called Status in Session
                        Call FnChangeColValues("evOprtnTag", "G")
                        ' These calls come after the tag change, so they run while evOprtnTag
                        ' already holds "G".
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' CHILD=YES is added only for child pages. Passing False to Redirect
                            ' keeps the response from ending, so the code after it still runs.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrScrAc & "&MID=" & StrMId & "&" & "SCR=" & StrScrId & "&" & "MPT=" & StrMPT & "&" & "SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrScrAc & "&MID=" & StrMId & "&" & "SCR=" & StrScrId & "&" & "MPT=" & StrMPT & "&" & "SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        Call FnChangeColValues("evOprtnTag", "G")
                        ' When the tag is not "V", the draft is loaded in place and no redirect
                        ' takes place.
                        Call ProcGetDraftAction()
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                    End If
                ' Same pattern as "G", with the History audit event and ProcGetHistoryAction.
                Case "H"
                    If blnFrmShowMsg <> True Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "H")  'Storing Called Status in Session
                        Call FnChangeColValues("evOprtnTag", "H")
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrScrAc & "&MID=" & StrMId & "&" & "SCR=" & StrScrId & "&" & "MPT=" & StrMPT & "&" & "SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrScrAc & "&MID=" & StrMId & "&" & "SCR=" & StrScrId & "&" & "MPT=" & StrMPT & "&" & "SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        Call FnChangeColValues("evOprtnTag", "H")
                        Call ProcGetHistoryAction()
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                    End If
                ' Same pattern again, with the GetUnauthorised audit event and
                ' ProcGetUnauthorised.
                Case "U"
                    If blnFrmShowMsg <> True Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "U")  'Storing Called Status in Session
                        Call FnChangeColValues("evOprtnTag", "U")
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrScrAc & "&MID=" & StrMId & "&" & "SCR=" & StrScrId & "&" & "MPT=" & StrMPT & "&" & "SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrScrAc & "&MID=" & StrMId & "&" & "SCR=" & StrScrId & "&" & "MPT=" & StrMPT & "&" & "SCRTYP=" & StrScrType, False)
                        End If
                    Else

                        Call FnChangeColValues("evOprtnTag", "U")
                        Call ProcGetUnauthorised()
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                    End If
            End Select

        Catch
            ' A bare Throw rethrows the exception and keeps its original stack trace.
            Throw
        End Try
    End Function
#End Region


#Region " Updating FnGetIt"
    ''' <summary>
    ''' Upper-cases the text from the txtGetIt box and asks objUIFunctions.FnGetItCommon for the
    ''' target screen's details. A Nothing result puts focus back on the box. Otherwise the target
    ''' details are written to Session, and the target opens in a new window or by redirect.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim ColDtls As Collection
            Dim StrItemVal As String = Request.Form("txtGetIt").ToUpper
            ColDtls = New Collection
            ColDtls = objUIFunctions.FnGetItCommon(StrItemVal, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(ColDtls) Then
                SetFocus("txtGetIt")
            Else
                Session("BtnTriggered") = "btnGetIt"
                ' -1 is VB's numeric value for True, so this branch runs when HasValues is True.
                If ColDtls("HasValues") = -1 Then
                    Dim StrPageQryVal As String
                    ' The current hidden value is kept here and written back at the end, so this
                    ' page keeps its own menu and screen values after the jump.
                    StrPageQryVal = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = ColDtls("MnuId") + "|"
                    HdnPageQryStrVal.Value += ColDtls("ScreenId") + "|"
                    HdnPageQryStrVal.Value += ColDtls("MenuPath") + "|"
                    HdnPageQryStrVal.Value += ColDtls("AccessRights")

                    ' Builds the target screen's CALLED entry as acronym, type, mode and key
                    ' fields, joined by StrSeperator with no separator at the end. For example,
                    ' "TRF", "EV", "V", "K1" gives "TRF" & StrSeperator & "EV" & StrSeperator &
                    ' "V" & StrSeperator & "K1".
                    Session.Item(ColDtls("ScreenId") & "CALLED") = ColDtls("ScrAcronym") + StrSeperator
                    Session.Item(ColDtls("ScreenId") & "CALLED") += ColDtls("ScrType") + StrSeperator
                    Session.Item(ColDtls("ScreenId") & "CALLED") += ColDtls("Mode") + StrSeperator
                    Session.Item(ColDtls("ScreenId") & "CALLED") += ColDtls("KeyFields")
                    Session.Item(ColDtls("ScreenId") & "PrntTlBarAXN") = ColDtls("Mode")
                    ' When SplitLength is above 1 and ScrType is "EV" or "N", PageType is
                    ' registered as a startup script that opens a window. In every other case
                    ' PageType is used as a redirect URL. Only "EV" also sets evScrType in
                    ' Session.
                    If ColDtls("SplitLength") > 1 Then
                        If UCase(ColDtls("ScrType")) = "EV" Then
                            Session("evScrType") = "EV"
                            Call RegisterStartupScript("OpenNewWindow", ColDtls("PageType"))
                        ElseIf UCase(ColDtls("ScrType")) = "N" Then
                            Call RegisterStartupScript("OpenNewWindow", ColDtls("PageType"))
                        Else
                            Response.Redirect(ColDtls("PageType"), False)
                        End If
                    Else
                        Response.Redirect(ColDtls("PageType"), False)
                    End If
                    HdnPageQryStrVal.Value = StrPageQryVal
                End If
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function to Change Collection(EntryVariable) Values..."
    '-----------------------------------------------------------------------------------------------
    'Function Name  : FnChangeColValues 
    'Arguments      : ItemName as String,ItemValue as String,Append as Boolean
    'Return Value   : None
    'Purpose        : To replace the value of specified item(Based on Item Name) in collection(Entity Variable) 
    '-----------------------------------------------------------------------------------------------
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        ' ColnEntVar is an array of Collections, each keyed "NAME" and "INNERTEXT". There is no
        ' Nothing check here, so the array must exist before this is called. Every entry whose
        ' NAME matches is updated, because the loop has no Exit For. With Append, a stored "AB"
        ' and an ItemValue of "C" give "ABC".
        Try
            Dim intLoop As Integer
            Dim StrItemValue
            Dim Cnt As Integer
            'LoopCount into a variable
            Cnt = UBound(ColnEntVar)
            For intLoop = 0 To Cnt
                If ColnEntVar(intLoop).Item("NAME") = ItemName Then
                    StrItemValue = ColnEntVar(intLoop).Item("INNERTEXT")
                    ' A Collection cannot hold the same key twice, so INNERTEXT must be removed
                    ' before it is added again. The re-added item goes to the end of that entry's
                    ' collection.
                    ColnEntVar(intLoop).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(intLoop).Add(StrItemValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intLoop).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function to Return Single Value from Entity Variable "
    '-----------------------------------------------------------------------------------------------
    'Function Name  : FnRtnColValue 
    'Arguments      : ItemName as String
    'Return Value   : String
    'Purpose        : To Return the value of specified item(Based on Item Name) from collection(Entity Variable) 
    '-----------------------------------------------------------------------------------------------
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim intLoop As Integer
            Dim Cnt As Integer
            ' The result stays "" when ColnEntVar is Nothing or no NAME matches. When names
            ' repeat, the first match in array order wins.
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                'LoopCount into a variable
                Cnt = UBound(ColnEntVar)
                For intLoop = 0 To Cnt
                    'If ItemName exists in EntityVar then take the Value of the Item Itself Named a 
                    If ColnEntVar(intLoop).Item("NAME") = ItemName Then
                        'Assign the particular value of item to variable
                        FnRtnColValue = ColnEntVar(intLoop).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Function to Check the Particular MsgType's existence in StrXML"
    ''' <summary>
    ''' Counts the child elements of the root ERRMSG whose upper-cased name equals MsgType
    ''' upper-cased. For example, "&lt;ERRMSG&gt;&lt;Validations/&gt;&lt;/ERRMSG&gt;" with
    ''' "VALIDATIONS" gives a count of 1 and returns True. With no match the function keeps its
    ''' default of False. A document whose root is not ERRMSG makes XChildNode Nothing, and the next
    ''' line throws.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XMLDoc As New XmlDocument
            ' Clearing XmlResolver stops external DTDs and entities from being fetched while the
            ' message XML loads.
            XMLDoc.XmlResolver = Nothing
            XMLDoc.LoadXml(StrXML)
            Dim XChildNode As System.Xml.XmlNode
            Dim intChildNodeCount As Integer
            XChildNode = XMLDoc.SelectSingleNode("ERRMSG")
            ' XPath 1.0 has no upper-case function, so translate maps a to z onto A to Z. Letters
            ' outside that range are compared as they stand.
            intChildNodeCount = XChildNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If intChildNodeCount > 0 Then FnIsMsgTypeExist = True
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Function to Customize the message box buttons"
    ''' <summary>
    ''' Copies BTNTYPE, DEFFOCUS and DEFEVENT from ERRMSG/MSGBOXSET into the ByRef arguments.
    ''' XmlElement.Item returns Nothing for a missing child, so each of the three elements must be
    ''' present or InnerText throws.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XmlEle As XmlElement
            XmlEle = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = XmlEle.Item("BTNTYPE").InnerText
            StrDefFocus = XmlEle.Item("DEFFOCUS").InnerText
            StrDefEvent = XmlEle.Item("DEFEVENT").InnerText
            XmlEle = Nothing
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " updating FnShowMsgPage"
    ''' <summary>
    ''' Builds a startup script that calls the client function FnDispMsg with the encoded message
    ''' XML, button type, default focus, default event and child message. Button settings come from
    ''' MSGBOXSET when the XML has it, and otherwise from the action code. An action in no Case
    ''' leaves the strings as Nothing, and they concatenate as empty text.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim XMLDoc As New XmlDocument
            XMLDoc.XmlResolver = Nothing
            XMLDoc.LoadXml(StrRtnErrMsg)
            Dim Xelement As System.Xml.XmlNode
            Dim Xscript As String
            Dim StrDefFocus As String
            Dim StrScrType As String
            Dim StrDefEvent As String
            Dim StrBtnType As String
            Dim StrChildMsg As String
            Dim blnHasMsgExist As Boolean
            Xelement = XMLDoc.SelectSingleNode("ERRMSG")
            If Xelement.SelectNodes("MSGBOXSET").Count > 0 Then
                Call FnMsgBoxSettings(XMLDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    ' These actions only show information, so they get a single OK button.
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        ' The tag lookup matches any casing of the message type.
                        blnHasMsgExist = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        ' If "BRExceptions" exist then "Do you want to Continue" should display 
                        If blnHasMsgExist = True Then
                            ' The resource text is appended to the message.
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            ' Focus starts on "yes", but the default event is "no", so dismissing
                            ' the box without a choice does not continue past the business-rule
                            ' exceptions.
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                    Case "CN"
                        If blnHasChildPage Then
                            ' The child-page text goes to FnDispMsg as its last argument. Here the
                            ' default event is "yes", unlike the C/A/E case.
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

            ' For "E" with an empty or missing MSGVALUE, no box is shown: FnRetriveFromDs runs,
            ' and the method returns before any script is registered or ViewState is written. And
            ' does not short-circuit, so MSGVALUE is parsed for every action.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                Call FnRetriveFromDs()
                Exit Function
            Else
                ' JavaScriptStringEncode escapes quotes and backslashes, so the XML and child text
                ' can sit inside single-quoted JavaScript literals.
                Xscript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrChildMsg) & "');"
            End If
            'although action is completed but some warnings are generated after updation is completed
            If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then

                ' An empty string equals Nothing in this comparison, so "" in ViewState also falls
                ' back. The fallback is "Y" when the page has a child page, otherwise "N".
                If ViewState("ScrType") <> Nothing Then
                    StrScrType = ViewState("ScrType")
                ElseIf blnHasChildPage Then
                    StrScrType = "Y"
                Else
                    StrScrType = "N"
                End If
                ' HdnScrType carries the same screen type the script receives, so the next
                ' postback sees it too.
                HdnScrType.Value = Trim(StrScrType)
                Xscript = Xscript & "FnAfterTBaction('" & Trim(StrScrType) & "');"
            ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then 'Validations exceptions 
                ' On validation errors the toolbar goes back to the action saved in PreTBAction
                ' and is rebuilt on the client for that screen type.
                ToolTxt.Value = ViewState("PreTBAction")
                If ViewState("ScrType") <> Nothing Then
                    StrScrType = ViewState("ScrType")
                ElseIf blnHasChildPage Then
                    StrScrType = "Y"
                Else
                    StrScrType = "N"
                End If
                HdnScrType.Value = Trim(StrScrType)
                Xscript = Xscript & "objTB.Build('" & Trim(StrScrType) & "');" & "objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
            End If
            Xscript = Xscript & "</SCRIPT>"
            ' The key "ErrorMsg" is fixed, and a second registration under the same key in one
            ' request is ignored.
            Call RegisterStartupScript("ErrorMsg", Xscript)
            ' The final text is kept in ViewState, including any resource text appended above, so
            ' it is still there after the postback.
            ViewState("StrRtnErrMsg") = StrRtnErrMsg
        Catch
            Throw
        End Try

    End Function
#End Region

#Region " Function to Set a Tag Value in Given Tag Name"
    ''' <summary>
    ''' Appends rather than replaces: the first TagName element's content becomes the current
    ''' MSGVALUE content followed by value. For example, "Saved." plus " Continue?" gives "Saved.
    ''' Continue?". Setting InnerXml parses value as markup, so text with a bare &amp; or &lt;
    ''' throws. The whole serialized document is returned.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XmlStrDoc As New XmlDocument
            XmlStrDoc.XmlResolver = Nothing
            XmlStrDoc.LoadXml(XMLStr)
            Dim XmlELe As XmlElement
            ' GetElementsByTagName searches the whole document, and Item(0) is the first match in
            ' document order. If the tag is absent this is Nothing, and the next line throws.
            XmlELe = XmlStrDoc.GetElementsByTagName(TagName).Item(0)
            XmlELe.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            FnSetTagValue = XmlStrDoc.InnerXml
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Function to get a Tag Value in Given Tag Name"
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim xDoc As New XmlDocument
            xDoc.XmlResolver = Nothing
            xDoc.LoadXml(Str)
            ' Searches every level of the document, not just ERRMSG's direct children.
            Dim xNoList As XmlNodeList = xDoc.GetElementsByTagName(TagName)
            If xNoList.Count > 0 Then
                ' InnerXml is returned, so escaped characters such as "&amp;" stay escaped.
                ' Returns "" when the tag is absent.
                FnGetTagValue = xNoList(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Function to find out the Menuid or Screen id or Menu Path or Rights "
    ''' <summary>
    ''' Returns the piece at a 1-based position in the pipe-split value. For "M1|S2|Root|RW",
    ''' position 2 gives "S2" and position 5 gives "". Split of an empty value yields one empty
    ''' element, so every position then returns "".
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrValue() As String
            ReDim StrValue(4)
            StrValue = Split(Value, "|")
            If StrValue.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = StrValue(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Function to Get the UnAuthorizedId..."
    ''' <summary>
    ''' Passes the session's UNQID, the menu id and the key fields to
    ''' objUIFunctions.FnGetUnAuthorizedId. The function declares no return type, so callers receive
    ''' the returned string array as an Object.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrUnAuthId() As String
            ReDim StrUnAuthId(2)
            Dim StrUserId As String = Session("UNQID")
            StrUnAuthId = objUIFunctions.FnGetUnAuthorizedId(StrUserId, MenuId, KeyFields)
            FnGetUnAuthorizedId = StrUnAuthId
        Catch
            Throw
        End Try

    End Function
#End Region

End Class
