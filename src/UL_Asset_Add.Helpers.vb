' Code-behind helpers for the asset add page that drive its toolbar actions, the Get It jump to
' another screen, and the display of server messages. Page state lives in ColnEntVar, an array of
' collections each keyed "NAME" and "INNERTEXT", which FnRtnColValue reads and FnChangeColValues
' rewrites. The pipe-separated HdnPageQryStrVal field supplies menu id, screen name, menu path and
' acronym to most methods through FnRetPageHdnVal. Message handling parses the ERRMSG XML in
' StrRtnErrMsg, picks button settings, and registers a startup script that shows the message and
' then rebuilds or advances the toolbar.
Imports System.Xml
Imports System.Web.HttpServerUtility
Imports System.Security.Cryptography
Imports System.Web.Security
Imports Microsoft.VisualBasic


Partial Public Class UL_Asset_Add
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Handles the Get Draft (G), Get History (H) and Get Unauthorised (U) toolbar buttons, chosen
    ''' by ToolTxt rather than by the Action argument. When the operation tag is "V", it records the
    ''' letter under the screen's "CALLED" session key, stores the state and redirects to
    ''' StrAddPageName. Otherwise it runs the matching procedure on this page. The audit row is
    ''' skipped when blnFrmShowMsg is True.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrAcronym As String
            ' Parts 1 to 4 of the hidden value are menu id, screen name, menu path and acronym;
            ' they are reused to rebuild the redirect query string.
            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrScrnName As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcronym = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            If ToolTxt.Value.Trim() = "G" Then 'Get Draft Button

                If blnFrmShowMsg = False Then
                    ' Every audit call passes the date as today's date formatted with
                    ' Global_asax.DateFormat, and the action name as its last argument.
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrnName & "CALLED", "G")
                    ' The tag is changed before AsgnEntColintoStorage so that the stored copy
                    ' carries the new action letter rather than "V".
                    FnChangeColValues("evOprtnTag", "G")
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()

                    If IsChildPage = True Then
                        ' Passing False leaves the rest of the request running, so the storage
                        ' calls above have already taken effect when the browser follows the
                        ' redirect; child pages add CHILD=YES.
                        Response.Redirect(StrAddPageName + "?ACR=" & StrAcronym & "&MID=" & StrMenuId & "&SCR=" & StrScrnName & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName + "?ACR=" & StrAcronym & "&MID=" & StrMenuId & "&SCR=" & StrScrnName & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    ' The tag is set before the draft procedure runs, so that procedure sees "G"
                    ' through FnRtnColValue.
                    FnChangeColValues("evOprtnTag", "G")
                    '''''''''GetDraft Action procedure

                    Call ProcGetDraftAction()

                    ' State is stored after the procedure so that whatever it loaded is saved with
                    ' the tag.
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()

                End If

            ElseIf ToolTxt.Value.Trim() = "H" Then 'GetHistory Button

                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If

                ' Same branch layout as the Get Draft case; only the letter, the audit name and
                ' the procedure differ.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrnName & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()

                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName + "?ACR=" & StrAcronym & "&MID=" & StrMenuId & "&SCR=" & StrScrnName & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType + "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName + "?ACR=" & StrAcronym & "&MID=" & StrMenuId & "&SCR=" & StrScrnName & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    'GetHistory Action procedure

                    Call ProcGetHistoryAction()

                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()

                End If

            ElseIf ToolTxt.Value.Trim() = "U" Then 'GetUnauthorised Button

                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If

                ' Same branch layout again, with the letter "U" and ProcGetUnauthorised.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrnName & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()

                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName + "?ACR=" & StrAcronym & "&MID=" & StrMenuId & "&SCR=" & StrScrnName & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType + "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName + "?ACR=" & StrAcronym & "&MID=" & StrMenuId & "&SCR=" & StrScrnName & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U")
                    'GetUnaithorized Action procedure

                    Call ProcGetUnauthorised()

                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()

                End If

            End If

        Catch
            Throw
        End Try

    End Function

#Region "Private Function"

    ''' <summary>
    ''' Jumps from this page to another screen from the uppercased txtGetIt entry. FnGetItCommon
    ''' resolves the entry using the current screen, the user and the job role. When it returns
    ''' Nothing, focus goes back to the textbox and nothing else happens.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim StrOldPageQryStrVal As String
            Dim ColGetIt As Collection
            Dim StrGetIt As String = Request.Form("txtGetIt").ToUpper()

            ColGetIt = New Collection
            ColGetIt = objUIFunctions.FnGetItCommon(StrGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))

            If IsNothing(ColGetIt) Then 'When User entered Get it String is not available it returns empty collection
                SetFocus("txtGetIt")
                Exit Function
            End If

            ' Set before the HasValues check, so it is recorded even when no target page is
            ' opened.
            Session("BtnTriggered") = "btnGetIt"

            ' Only a HasValues of -1 leads to navigation; any other value leaves the page as it
            ' is.
            If ColGetIt.Item("HasValues") = -1 Then

                ' The page's own hidden value is kept here and put back at the end, so the
                ' target-screen values written next are replaced by this page's again before the
                ' response is sent.
                StrOldPageQryStrVal = HdnPageQryStrVal.Value
                '***Set the ReceiverModule, Screen Name And ResourceTagName in HdnRcvrMdleScrNameAndRsrceTagName control
                HdnPageQryStrVal.Value = ColGetIt.Item("MnuId") + "|"
                HdnPageQryStrVal.Value += ColGetIt.Item("ScreenId") + "|"
                HdnPageQryStrVal.Value += ColGetIt.Item("MenuPath") + "|"
                HdnPageQryStrVal.Value += ColGetIt.Item("AccessRights")

                ' The target screen's "CALLED" session entry packs acronym, screen type, mode and
                ' key fields, joined by StrSeperator, for the target page to read.
                Session.Item(ColGetIt.Item("ScreenId") & "CALLED") = ColGetIt.Item("ScrAcronym") + StrSeperator
                Session.Item(ColGetIt.Item("ScreenId") & "CALLED") += ColGetIt.Item("ScrType") + StrSeperator
                Session.Item(ColGetIt.Item("ScreenId") & "CALLED") += ColGetIt.Item("Mode") + StrSeperator
                Session.Item(ColGetIt.Item("ScreenId") & "CALLED") += ColGetIt.Item("KeyFields")

                '***Build the Parameters for Printing ToolBar Action
                Session.Item(ColGetIt.Item("ScreenId") & "PrntTlBarAXN") = ColGetIt.Item("Mode")
                ' With a SplitLength above 1, screen types "EV" and "N" open PageType in a new
                ' window through a startup script, and any other type redirects. With a
                ' SplitLength of 1 or less, the code always redirects.
                If ColGetIt.Item("SplitLength") > 1 Then

                    Select Case UCase(ColGetIt.Item("ScrType"))
                        Case "EV"
                            ' Only the "EV" case also records the screen type in the session.
                            Session.Item("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", ColGetIt.Item("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", ColGetIt.Item("PageType"))
                        Case Else
                            Response.Redirect(ColGetIt.Item("PageType"), False)
                    End Select
                Else
                    Response.Redirect(ColGetIt.Item("PageType"), False)
                End If
                HdnPageQryStrVal.Value = StrOldPageQryStrVal
            End If

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Sets the INNERTEXT of every ColnEntVar entry whose NAME equals ItemName; with Append it adds
    ''' to the old text, so "AB" with ItemValue "C" becomes "ABC". Names that match no entry change
    ''' nothing.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, _
                                        Optional ByVal Append As Boolean = False)
        Try
            Dim I, J As Integer
            Dim FoundFld As Object
            J = UBound(ColnEntVar, 1)
            For I = 0 To J
                If ColnEntVar(I).Item("NAME") = ItemName Then

                    FoundFld = ColnEntVar(I).Item("INNERTEXT")
                    ' A VB Collection item cannot be overwritten by key, so the old INNERTEXT is
                    ' removed and added again under the same key.
                    ColnEntVar(I).Remove("INNERTEXT")

                    If Append = True Then
                        ColnEntVar(I).Add(FoundFld + ItemValue, "INNERTEXT")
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
    ''' Returns the INNERTEXT of the first entry whose NAME matches. It returns "" when ColnEntVar
    ''' is Nothing or no name matches, which is how the toolbar code tells whether evOprtnTag is
    ''' "V".
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim I, J As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                J = UBound(ColnEntVar, 1)
                For I = 0 To J
                    If ColnEntVar(I).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(I).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Reports whether the ERRMSG root has a direct child whose element name equals MsgType,
    ''' ignoring case.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XmlDom As XmlDocument
            Dim XmlNde As XmlNode
            Dim RowCount As Integer
            FnIsMsgTypeExist = False

            XmlDom = New XmlDocument
            XmlDom.LoadXml(StrXML)

            XmlNde = XmlDom.SelectSingleNode("ERRMSG")
            ' translate() uppercases each child's name, so for MsgType "Process" both <process>
            ' and <PROCESS> are counted.
            RowCount = XmlNde.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If RowCount > 0 Then FnIsMsgTypeExist = True

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Copies the BTNTYPE, DEFFOCUS and DEFEVENT texts under ERRMSG/MSGBOXSET into the three ByRef
    ''' strings; a missing element stops it with an exception.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try

            Dim TtNdeMsgBxSet As XmlElement
            TtNdeMsgBxSet = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")

            StrBtnType = TtNdeMsgBxSet("BTNTYPE").InnerText
            StrDefFocus = TtNdeMsgBxSet("DEFFOCUS").InnerText
            StrDefEvent = TtNdeMsgBxSet("DEFEVENT").InnerText

            TtNdeMsgBxSet = Nothing

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Shows StrRtnErrMsg to the user after an action. Button settings come from a MSGBOXSET
    ''' element when the XML has one, and otherwise from the action code. The script then continues
    ''' the toolbar flow or restores it, and the message is kept in ViewState.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim TtlMsgXDoc As XmlDocument
            Dim ttlMsgXnode As XmlNode
            Dim StrShowMsg As String
            Dim StrScrTyp As String
            Dim StrBtn, strDefEvent, strDefFocus As String
            Dim StrAddMsg As String

            TtlMsgXDoc = New XmlDocument

            TtlMsgXDoc.LoadXml(StrRtnErrMsg)

            ttlMsgXnode = TtlMsgXDoc.SelectSingleNode("ERRMSG")

            ' Settings supplied in the message XML take priority over every action-based default
            ' below.
            If ttlMsgXnode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(TtlMsgXDoc, StrBtn, strDefEvent, strDefFocus)
            Else

                Select Case Action

                    ' No settings are assigned for these codes, so the button values reach the
                    ' script as empty strings.
                    Case "F", "V", "D" 'Success Full Operation
                    Case "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P" 'Confirmation Part
                        StrBtn = "ok"
                        strDefEvent = "ok"
                        strDefFocus = "ok"

                    Case "C", "A", "E"
                        ' The element names match whatever case the message XML uses.
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            ' For a business-rule exception, resource text P038 is appended to the
                            ' message and the user gets yes/no, with yes as the default event and
                            ' focus on no.
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtn = "yesno"
                            strDefEvent = "yes"
                            strDefFocus = "no"
                        Else
                            StrBtn = "ok"
                            strDefEvent = "ok"
                            strDefFocus = "ok"
                        End If
                    Case "CN"
                        If blnHasChildPage = True Then
                            ' P039 becomes the extra message argument of FnDispMsg, shown with
                            ' yes/no only when the page has a child page.
                            StrAddMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtn = "yesno"
                            strDefEvent = "yes"
                            strDefFocus = "yes"
                        Else
                            StrBtn = "ok"
                            strDefEvent = "ok"
                            strDefFocus = "ok"
                        End If
                End Select

            End If

            ' An "E" action with no message text shows nothing and reloads the data through
            ' FnRetriveFromDs. VB's And evaluates both sides, so the tag lookup runs for every
            ' action.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                Call FnRetriveFromDs()
                Exit Function
            End If
            'Start of Code for After TB Action
            StrShowMsg = "<SCRIPT language='javascript'>" & _
                        "FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtn & "', 'Alert',true,'" & strDefEvent & "','" & strDefFocus & "','" & HttpUtility.JavaScriptStringEncode(StrAddMsg) & "');"


            ' After a toolbar action whose message has a Process element, the script calls
            ' FnAfterTBaction. The screen type comes from ViewState "ScrType" if set, otherwise
            ' "Y" when there is a child page, otherwise "N".
            If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then
                If Me.ViewState.Item("ScrType") <> Nothing Then
                    StrScrTyp = Me.ViewState.Item("ScrType")
                ElseIf blnHasChildPage = True Then
                    StrScrTyp = "Y"
                Else
                    StrScrTyp = "N"
                End If

                HdnScrType.Value = Trim(StrScrTyp)

                StrShowMsg = StrShowMsg & "FnAfterTBaction('" & Trim(StrScrTyp) & "');"

            ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
                ' On validation messages the toolbar action is reset to the one in ViewState
                ' "PreTBAction", and the script rebuilds the toolbar buttons for the screen type.
                ToolTxt.Value = Me.ViewState.Item("PreTBAction")
                If Me.ViewState.Item("ScrType") <> Nothing Then
                    StrScrTyp = Me.ViewState.Item("ScrType")
                ElseIf blnHasChildPage = True Then
                    StrScrTyp = "Y"
                Else
                    StrScrTyp = "N"
                End If

                HdnScrType.Value = Trim(StrScrTyp)

                StrShowMsg = StrShowMsg & "objTB.Build('" & Trim(StrScrTyp) & "');" & _
                          "objTB.fnChangeTBBtn('" & Trim(StrScrTyp) & "');"
            End If

            StrShowMsg = StrShowMsg & "</SCRIPT>"

            RegisterStartupScript("ErrorMsg", StrShowMsg)

            ' The message is kept in ViewState so that it is still available on the next postback.
            Me.ViewState.Item("StrRtnErrMsg") = StrRtnErrMsg

            'End of Code for After TB Action

        Catch
            Throw
        End Try

        Exit Function

    End Function

    ''' <summary>
    ''' Replaces the content of the first TagName element with the current MSGVALUE text followed by
    ''' value, and returns the whole document as a string. With TagName "MSGVALUE", a message
    ''' "Saved" plus " X" becomes "Saved X".
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, _
                                    ByVal value As String) As String

        Dim dom As XmlDocument
        Dim x As System.Xml.XmlElement

        Try

            '        Create a XML document

            dom = New XmlDocument

            'load the xml string
            dom.LoadXml(XMLStr)

            'Retrives the element with specified name
            x = dom.GetElementsByTagName(TagName).Item(0)

            'Set the value
            x.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value

            Return dom.InnerXml
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Returns the inner XML of the first TagName element anywhere in the document, or "" when
    ''' there is none; for &lt;ERRMSG&gt;&lt;MSGVALUE&gt;Saved&lt;/MSGVALUE&gt;&lt;/ERRMSG&gt; it
    ''' returns "Saved".
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String

        Dim dom As XmlDocument
        Dim Ndelist As XmlNodeList

        Try

            '        Create a XML document

            dom = New XmlDocument
            'load the xml string

            dom.LoadXml(Str)

            Ndelist = dom.GetElementsByTagName(TagName)


            If Ndelist.Count > 0 Then
                Return Ndelist.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Picks a 1-based part of a pipe-separated value: "10|ASSET|Root|RW" with 2 gives "ASSET", and
    ''' with 5 gives "" because there are only four parts.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Dim Arr(4) As String
        Try
            Arr = Split(Value, "|")
            If Arr.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = Arr(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Passes the session's UNQID, the menu id and the key fields to the shared UI function and
    ''' returns its array unchanged.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Dim ArrUnAuth(2) As String
        Dim StrSesnId As String

        Try
            StrSesnId = Session("UNQID")
            ArrUnAuth = objUIFunctions.FnGetUnAuthorizedId(StrSesnId, MenuId, KeyFields)

            Return ArrUnAuth

        Catch
            Throw
        End Try

    End Function

#End Region

End Class
