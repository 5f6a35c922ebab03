' Helpers for a web page that drive its toolbar actions, "get it" navigation, stored field values
' and message boxes. HdnPageQryStrVal holds "menu|screen|path|rights". FnInitScrSessions builds
' that value and FnRetPageHdnVal reads one position from it. ColnEntVar is an array of collections
' keyed "NAME" and "INNERTEXT"; its "evOprtnTag" entry is what steers the toolbar branches.
' StrRtnErrMsg holds an XML message whose root is ERRMSG; the tag helpers parse it and
' FnShowMsgPage turns it into a startup script that shows it in the browser.
Imports OM
Imports System.Collections.ObjectModel
Imports System.Xml

Partial Public Class UL_LON_ReVal
    Inherits System.Web.UI.Page



    ''' <summary>
    ''' Branches on the trimmed ToolTxt.Value, not on Action; any value other than G, H or U does
    ''' nothing. In view mode ("V") the letter is recorded in session, state is stored and the
    ''' browser is sent to StrAddPageName. In any other mode the matching procedure runs on this
    ''' page.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try

            Dim StrScrCode As String
            Dim StrMnuCode As String
            Dim strAcr As String
            Dim StrMpt As String
            ' Positions 1 to 4 of the hidden value are MID, SCR, MPT and ACR, the same order
            ' FnInitScrSessions writes them, so the redirect rebuilds the query string this page
            ' got.
            StrMnuCode = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrCode = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMpt = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Select Case ToolTxt.Value.Trim
                Case "G"
                    ' The audit row is skipped when blnFrmShowMsg is True, so a call coming from
                    ' the message flow is not logged twice.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The session key is the screen code plus "CALLED"; for screen code "S1"
                        ' the key "S1CALLED" gets "G".
                        Session.Add(StrScrCode & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", "G")
                        ' Entity values and dataset fields are stored before the redirect, so the
                        ' state travels to the next request.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' Passing False to Redirect lets the request finish instead of
                            ' aborting the thread; CHILD=YES is added only for child pages.
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & StrMnuCode & "&SCR=" & StrScrCode & "&MPT=" & StrMpt & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & StrMnuCode & "&SCR=" & StrScrCode & "&MPT=" & StrMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "G")
                        ' The tag is set before the draft procedure runs, and state is stored
                        ' after it, so the saved values include what it loaded.
                        ProcGetDraftAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If


                Case "H"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCode & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", "H")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & StrMnuCode & "&SCR=" & StrScrCode & "&MPT=" & StrMpt & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & StrMnuCode & "&SCR=" & StrScrCode & "&MPT=" & StrMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If

                Case "U"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrCode & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", "U")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & StrMnuCode & "&SCR=" & StrScrCode & "&MPT=" & StrMpt & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & StrMnuCode & "&SCR=" & StrScrCode & "&MPT=" & StrMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "U")
                        ProcGetUnauthorised()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                    End If
            End Select
        Catch
            Throw

        End Try

    End Function
    ''' <summary>
    ''' Looks up the typed key with objUIFunctions.FnGetItCommon for this screen, user and job role.
    ''' If nothing comes back, focus returns to the box. Otherwise the target screen's menu, screen,
    ''' path and rights go into the hidden field for the duration of the navigation.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim StrKeyFields As String
            StrKeyFields = Request.Form("txtGetIt").ToUpper
            Dim objCol As New Collection
            objCol = objUIFunctions.FnGetItCommon(StrKeyFields, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(objCol) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"
            ' -1 is how True is stored as a number in VB, so this branch runs only when the lookup
            ' found a target.
            If objCol("HasValues") = -1 Then
                Dim pagqrystr As String
                pagqrystr = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = objCol("MnuId") + "|"
                HdnPageQryStrVal.Value += objCol("ScreenId") + "|"
                HdnPageQryStrVal.Value += objCol("MenuPath") + "|"
                HdnPageQryStrVal.Value += objCol("AccessRights")
                ' The CALLED session entry joins acronym, screen type, mode and key fields with
                ' StrSeperator; the target screen reads its start-up mode from this entry.
                Session.Item(objCol("ScreenId") & "CALLED") = objCol("ScrAcronym") + StrSeperator
                Session.Item(objCol("ScreenId") & "CALLED") += objCol("ScrType") + StrSeperator
                Session.Item(objCol("ScreenId") & "CALLED") += objCol("Mode") + StrSeperator
                Session.Item(objCol("ScreenId") & "CALLED") += objCol("KeyFields")
                Session.Item(objCol("ScreenId") & "PrntTlBarAXN") = objCol("Mode")
                ' With SplitLength above 1, types "EV" and "N" open PageType in a new window
                ' through a startup script, and "EV" also marks evScrType. Every other case
                ' redirects.
                If objCol("SplitLength") > 1 Then
                    Select Case UCase(objCol("ScrType"))
                        Case "EV"
                            Session.Item("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", objCol("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", objCol("PageType"))
                        Case Else
                            Response.Redirect(objCol("PageType"), False)
                    End Select
                Else
                    Response.Redirect(objCol("PageType"), False)
                End If
                ' The hidden value is put back because the non-aborting redirect lets this page
                ' keep rendering with its own menu and screen.
                HdnPageQryStrVal.Value = pagqrystr
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Updates every entry whose "NAME" matches, not only the first. A VB Collection cannot
    ''' reassign a keyed item, so "INNERTEXT" is removed and added again. With Append, an old value
    ''' "AB" and ItemValue "C" give "ABC". ColnEntVar must be set, because UBound is taken on it
    ''' directly.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False) As Object
        Try
            Dim i As Integer
            Dim j As Integer
            Dim strout As Object
            j = UBound(ColnEntVar)
            For i = 0 To j
                If ColnEntVar(i)("NAME") = ItemName Then
                    strout = ColnEntVar(i)("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(i).Add(strout + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(i).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the "INNERTEXT" of the first matching entry, or "" when the array is Nothing or no
    ''' name matches.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim i As Integer
            Dim j As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                j = UBound(ColnEntVar)
                For i = 0 To j
                    If ColnEntVar(i)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(i)("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Counts direct children of the ERRMSG root whose element name, upper-cased, equals MsgType
    ''' upper-cased. A child &lt;BRExceptions&gt; therefore matches "BREXCEPTIONS". The result stays
    ''' False when none match. The XML must have an ERRMSG root, or SelectNodes is called on
    ''' Nothing.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim XDoc As XmlDocument
        Dim NodeErr As XmlNode
        Dim i As Integer

        Try
            XDoc = New XmlDocument
            ' With no resolver, external entities and DTDs in the message are not fetched.
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            NodeErr = XDoc.SelectSingleNode("ERRMSG")
            i = NodeErr.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If i > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fills the three ByRef arguments from ERRMSG/MSGBOXSET/BTNTYPE, DEFFOCUS and DEFEVENT. Its
    ''' caller checks that MSGBOXSET exists first. Each of the three children must also be present,
    ''' or reading InnerText fails.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim MsgBoxSet As XmlElement
        Try
            MsgBoxSet = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = MsgBoxSet.Item("BTNTYPE").InnerText
            StrDefFocus = MsgBoxSet.Item("DEFFOCUS").InnerText
            StrDefEvent = MsgBoxSet.Item("DEFEVENT").InnerText
            MsgBoxSet = Nothing
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Settings given in the message's MSGBOXSET win over the defaults chosen by Action. An "E"
    ''' action with an empty MSGVALUE reloads data through FnRetriveFromDs and shows nothing. Every
    ''' other case registers a script that shows the message and can then refresh the toolbar.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim XDoc As XmlDocument
        Dim NodeErr As XmlNode
        Dim StrJs As String
        Dim StrScrType As String
        Dim StrBtnType As String
        Dim StrDefFocus As String
        Dim StrDefEvent As String

        Try
            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            NodeErr = XDoc.SelectSingleNode("ERRMSG")
            If NodeErr.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action

                    ' An Action in neither list leaves the three settings Nothing, so they end up
                    ' as empty text in the script.
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "CN", "AP"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        ' Business-rule exceptions on C, A or E become a yes/no question with
                        ' focus on yes and no as the default event. The tag name is matched
                        ' regardless of case.
                        If (FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", " Do You Want to Continue? ")
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                End Select
            End If
            ' FnGetTagValue returns "" when the MSGVALUE tag is missing, so a missing tag counts
            ' as an empty message here.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                ' JavaScriptStringEncode escapes quotes and line breaks, so the XML fits inside
                ' the single-quoted JavaScript literal. The button, focus and event values are
                ' inserted unchanged.
                StrJs = "<SCRIPT language='javascript'>" & _
                        "FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & _
                                     StrBtnType & "', 'Alert',true,'" & _
                                     StrDefFocus & "','" & StrDefEvent & "');"
                ' A "Process" message after a toolbar action calls FnAfterTBaction. A
                ' "Validations" message instead restores the previous toolbar action and rebuilds
                ' the toolbar. In both, the screen type comes from ViewState, else "Y" for a page
                ' with a child page, else "N".
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = ViewState("ScrType")
                    ElseIf blnHasChildPage Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrJs = StrJs & "FnAfterTBaction('" & Trim(StrScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = ViewState("ScrType")
                    ElseIf blnHasChildPage Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrJs = StrJs & "objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
                End If
                StrJs = StrJs & "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrJs)
                ' The message is kept in ViewState so later postbacks can read the last message
                ' shown.
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' The text written always starts from the MSGVALUE content, whatever TagName is. For MSGVALUE
    ''' "Limit exceeded." it becomes "Limit exceeded. Do You Want to Continue? ". InnerXml parses
    ''' the text as markup, and the whole document is returned serialized. The tag must exist, or
    ''' Item(0) is Nothing.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        'This appends the value to the message text and writes it into the tag with the given tagname.
        Dim XDoc As XmlDocument
        Dim xElement2 As XmlElement
        Try
            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(XMLStr)
            xElement2 = XDoc.GetElementsByTagName(TagName).Item(0)
            xElement2.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            Return XDoc.InnerXml
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Only the first element with that name counts. Its InnerXml is returned, so nested markup
    ''' comes back as text; a missing tag gives "".
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim XDoc As XmlDocument
        Dim objNodeList As XmlNodeList

        Try
            'This is added to get the tag value from the XML Format using the tagname as string.
            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(Str)
            objNodeList = XDoc.GetElementsByTagName(TagName)
            If objNodeList.Count > 0 Then
                Return objNodeList.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' The position is 1-based. For "M1|S1|P1|R1", position 2 gives "S1" and position 5 gives "",
    ''' because the 4 parts are fewer than 5. The fixed size in the declaration is replaced by the
    ''' array Split returns.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim ArrFnRetPageHdnVal(4) As String
            ArrFnRetPageHdnVal = Split(Value, "|")
            If ArrFnRetPageHdnVal.Length < ForMenuOrScreenOrPathOrRights Then
                Return ""
            Else
                Return ArrFnRetPageHdnVal(ForMenuOrScreenOrPathOrRights - 1)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns, as a late-bound Object, whatever array objUIFunctions builds for this session's
    ''' UNQID, menu and key fields. The local size is replaced by that array.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Dim StrArray(2) As String

        Try
            StrArray = objUIFunctions.FnGetUnAuthorizedId(Session("UNQID"), MenuId, KeyFields)
            Return StrArray

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the hidden value one position at a time, taking the query string value when it is
    ''' non-empty and otherwise the same position from the previous hidden value. From "M1|S1|P1|R1"
    ''' with only MID=M2 in the query string, the result is "M2|S1|P1|R1". A missing query key is
    ''' Nothing, which VB compares equal to "", so it falls back too.
    ''' </summary>
    Private Function FnInitScrSessions()
        Dim StrPgQry As String
        Try
            StrPgQry = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrPgQry, 1) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(StrPgQry, 2) & "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(StrPgQry, 3) & "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value & FnRetPageHdnVal(StrPgQry, 4)
            End If
            ' The rights part is copied to HdnStrTag only when non-empty, so an empty value leaves
            ' the earlier tag in place.
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try

    End Function


End Class
