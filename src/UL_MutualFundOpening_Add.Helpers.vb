' Routes toolbar actions, follows "get it" shortcuts to other screens, reads and updates
' name/value entries held in ColnEntVar, and turns an ERRMSG XML string into a client-side message
' box. Toolbar and message code both read the current operation tag through FnRtnColValue and
' change it through FnChangeColValues. Navigation depends on HdnPageQryStrVal, a pipe-separated
' menu|screen|path|rights string that FnRetPageHdnVal splits by 1-based position. FnShowMsgPage
' reads StrRtnErrMsg, so that field must hold XML with an ERRMSG root before the call. It then
' chooses button settings and registers a startup script that calls FnDispMsg.
Imports System.Xml
Imports WELNONOFRW.FRW
Imports System.Web.Script.Serialization
Imports System.Web.SessionState
Imports WELNONO.Global_asax
Imports System.Data.SqlClient
Imports DAL_CustInfo.DAL_CustInfo
Imports OM_CustInfo.OM_CustInfo

Partial Public Class UL_MutualFundOpening_Add
    Inherits System.Web.UI.Page

#Region "Variables"
    Dim strlang As String
    ''' <summary>
    ''' XML text whose root element is ERRMSG. FnShowMsgPage parses it, may append to its MSGVALUE
    ''' element, and stores it in ViewState.
    ''' </summary>
    Dim StrRtnErrMsg As String
    ''' <summary>
    ''' Each element is a Collection keyed "NAME" and "INNERTEXT". Entries are looked up by a linear
    ''' scan that compares NAME.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    ''' <summary>
    ''' When True, the redirects in FnGHUToolBarAction add CHILD=YES to the query string.
    ''' </summary>
    Dim IsChildPage As Boolean
    ''' <summary>
    ''' Acts on the trimmed ToolTxt value: G, H and U are handled and any other value does nothing.
    ''' Passing blnFrmShowMsg as True skips the audit insert for the action.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            ' A position beyond the number of pipe-separated parts gives an empty string rather
            ' than an error.
            Dim QryStrMenu As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim QryStrScr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim QryStrPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim QryStrRights As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            If ToolTxt.Value.Trim = "G" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "GetDraft")
                End If
                ' In view mode the action is recorded in session under the screen id plus
                ' "CALLED". The tag is changed and state is saved before the redirect, so the add
                ' page can pick them up. Redirect with False does not end the response, so the
                ' rest of the request still runs.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(QryStrScr & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & QryStrRights & "&MID=" & QryStrMenu & "&SCR=" & QryStrScr & "&MPT=" & QryStrPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & QryStrRights & "&MID=" & QryStrMenu & "&SCR=" & QryStrScr & "&MPT=" & QryStrPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    ' Outside view mode the draft is loaded on this page, and the tag is set to G
                    ' before the action and the saves run.
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "History")
                End If
                ' Same pattern as the G branch, but for history. The session marker and tag become
                ' H.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(QryStrScr & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & QryStrRights & "&MID=" & QryStrMenu & "&SCR=" & QryStrScr & "&MPT=" & QryStrPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & QryStrRights & "&MID=" & QryStrMenu & "&SCR=" & QryStrScr & "&MPT=" & QryStrPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "GetUnauthorised")
                End If
                ' Same pattern again for unauthorised records, using U.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(QryStrScr & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & QryStrRights & "&MID=" & QryStrMenu & "&SCR=" & QryStrScr & "&MPT=" & QryStrPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & QryStrRights & "&MID=" & QryStrMenu & "&SCR=" & QryStrScr & "&MPT=" & QryStrPath & "&SCRTYP=" & StrScrType, False)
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
#Region "  Get Action"
    Private Function FnGetIt()
        Try
            ' The typed shortcut is upper-cased before the lookup, so matching ignores the case
            ' the user typed.
            Dim strGetIt As String = Request.Form("txtGetIt").ToUpper()
            Dim objDtset As Collection = New Collection
            objDtset = objUIFunctions.FnGetItCommon(strGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            ' A Nothing result means there is no target. Focus returns to the input box and
            ' nothing is navigated.
            If IsNothing(objDtset) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"
            Dim StrOldPageValue As String
            ' -1 is the integer form of True in VB, so this branch runs only when the lookup found
            ' a target.
            If objDtset("HasValues") = -1 Then
                'Modified to pass appropriate values to GetIt screen
                StrOldPageValue = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = objDtset("MnuId") + "|"
                HdnPageQryStrVal.Value += objDtset("ScreenId") + "|"
                HdnPageQryStrVal.Value += objDtset("MenuPath") + "|"
                HdnPageQryStrVal.Value += objDtset("AccessRights")
                ' The target screen's "CALLED" entry joins acronym, screen type, mode and key
                ' fields with StrSeperator. Its "PrntTlBarAXN" entry holds the mode alone.
                Session.Item(objDtset("ScreenId") & "CALLED") = objDtset("ScrAcronym") + StrSeperator
                Session.Item(objDtset("ScreenId") & "CALLED") += objDtset("ScrType") + StrSeperator
                Session.Item(objDtset("ScreenId") & "CALLED") += objDtset("Mode") + StrSeperator
                Session.Item(objDtset("ScreenId") & "CALLED") += objDtset("KeyFields")
                Session.Item(objDtset("ScreenId") & "PrntTlBarAXN") = objDtset("Mode")
                ' With SplitLength above 1, screen types EV and N open PageType through a startup
                ' script, and any other type redirects. With SplitLength of 1 or less it always
                ' redirects.
                If objDtset("SplitLength") > 1 Then
                    Select Case UCase(objDtset("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", objDtset("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", objDtset("PageType"))
                        Case Else
                            Response.Redirect(objDtset("PageType"), False)
                    End Select
                Else
                    Response.Redirect(objDtset("PageType"), False)
                End If
                HdnPageQryStrVal.Value = StrOldPageValue
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "FnChangeColValues, for passing values as inner text"
    ''' <summary>
    ''' Every entry whose NAME matches is updated, because the loop does not stop at the first
    ''' match. The INNERTEXT item is removed and added again because a Collection item cannot be
    ''' reassigned by key. With Append, "AB" plus "C" gives "ABC". There is no Nothing check on
    ''' ColnEntVar here, so the array must be filled first.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim i, TC As Integer
            Dim StrTmp
            TC = UBound(ColnEntVar)
            For i = 0 To TC
                If ColnEntVar(i)("NAME") = ItemName Then
                    StrTmp = ColnEntVar(i)("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(i).Add(StrTmp + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(i).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "FnRtnColValue, to return value "
    ''' <summary>
    ''' Returns the INNERTEXT of the first entry whose NAME matches. It returns "" when the array is
    ''' Nothing or no entry matches.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim i As Integer
            Dim TC As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                TC = UBound(ColnEntVar)
                For i = 0 To TC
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
#End Region
#Region "FnDispMsg"
    ''' <summary>
    ''' Counts child elements of the ERRMSG root whose names, upper-cased with translate (letters
    ''' a–z only), equal the upper-cased MsgType. For example, "Process" matches both
    ''' &lt;process&gt; and &lt;PROCESS&gt;. The result stays at its default of False when nothing
    ''' matches. A string without an ERRMSG root fails, because ErrNode would be Nothing.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XDoc As System.Xml.XmlDocument
            Dim ErrNode As System.Xml.XmlNode
            Dim iNodeCount As Integer
            XDoc = New System.Xml.XmlDocument
            XDoc.LoadXml(StrXML)
            ErrNode = XDoc.SelectSingleNode("ERRMSG")
            iNodeCount = ErrNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count()
            If iNodeCount > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Copies the inner text of BTNTYPE, DEFFOCUS and DEFEVENT under ERRMSG/MSGBOXSET into the
    ''' ByRef arguments. All three child elements must be present.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As System.Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim Node As System.Xml.XmlElement
            Node = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = Node.Item("BTNTYPE").InnerText
            StrDefFocus = Node.Item("DEFFOCUS").InnerText
            StrDefEvent = Node.Item("DEFEVENT").InnerText
            Node = Nothing
        Catch
            Throw
        End Try
    End Function

    ''Function to show message after get action,add,mod,del
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim StrScript
            Dim XDoc As System.Xml.XmlDocument
            Dim ErrNode As System.Xml.XmlNode
            XDoc = New System.Xml.XmlDocument
            XDoc.LoadXml(StrRtnErrMsg)
            ErrNode = XDoc.SelectSingleNode("ERRMSG")
            Dim StrDefEvent, StrDefFocus, StrChildMsg, StrBtnType, StrFunParam5 As String
            ' A MSGBOXSET in the message overrides all the action-based defaults below.
            ' StrBtnType is the button type, 2 the default focus, 1 the default event and 3
            ' extra text. An action not listed leaves them all Nothing, which concatenates as
            ' empty.
            If ErrNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        ' Element names are matched regardless of case.
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) = True Then
                            ' FnSetTagValue appends the text read from resource P038 to the
                            ' existing MSGVALUE, and the box then asks yes or no.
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
                        If blnHasChildPage = True Then
                            ' The child-page text goes to FnDispMsg as its last argument,
                            ' alongside a yes/no box.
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
            ' And evaluates both sides, so MSGVALUE is read for every action. For action E with an
            ' empty message, no box is shown and FnRetriveFromDs runs instead.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                ' The message and child text go into single-quoted JavaScript literals, so they
                ' are string-encoded. The button, focus and event values are inserted as they are.
                StrScript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrChildMsg) & "');"
                ' The Process check applies only after a toolbar action; otherwise a Validations
                ' message is checked. In both cases the screen type comes from ViewState when it
                ' is set, else Y or N depending on blnHasChildPage.
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then
                    Dim ScrType As String
                    If Me.ViewState("ScrType") <> Nothing Then
                        ScrType = Me.ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            ScrType = "Y"
                        Else
                            ScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(ScrType)
                    StrScript = StrScript & "FnAfterTBaction('" & Trim(ScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
                    ' A validation message puts ToolTxt back to the previous toolbar action, and
                    ' the toolbar is rebuilt on the client.
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    Dim ScrType As String
                    If Me.ViewState("ScrType") <> Nothing Then
                        ScrType = Me.ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            ScrType = "Y"
                        Else
                            ScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(ScrType)
                    StrScript = StrScript & "objTB.Build('" & Trim(ScrType) & "');objTB.fnChangeTBBtn('" & Trim(ScrType) & "');"
                End If
                StrScript = StrScript & "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrScript)
                ' The final message, including any appended resource text, is kept in ViewState
                ' for later postbacks.
                Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "FnGetTagValue,fnSetTagValue"

    ''' <summary>
    ''' Whatever TagName is given, the element's new inner XML is the current MSGVALUE text followed
    ''' by value. For example, MSGVALUE "Saved." with value " Continue?" gives "Saved. Continue?".
    ''' The value is parsed as XML markup, and a missing element makes the assignment fail.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XDOC As XmlDocument
            XDOC = New XmlDocument
            XDOC.LoadXml(XMLStr)
            Dim MsgValue As XmlElement

            MsgValue = XDOC.GetElementsByTagName(TagName).Item(0)
            MsgValue.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            FnSetTagValue = XDOC.InnerXml
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the inner XML of the first element with that name in document order, or "" when
    ''' there is none.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XDoc As XmlDocument
            XDoc = New XmlDocument
            XDoc.LoadXml(Str)
            Dim NodeList As XmlNodeList
            NodeList = XDoc.GetElementsByTagName(TagName)
            If NodeList.Count > 0 Then
                FnGetTagValue = NodeList(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "FnRetPageHdnVal"
    ''' <summary>
    ''' Position is 1-based: for "M1|S1|P1|R1", position 2 returns "S1". The array declared with
    ''' size 4 is replaced by the result of Split.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrArr(4) As String
            StrArr = Split(Value, "|")
            If StrArr.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = StrArr(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region


#Region "FnGetUnAuthorizedId"
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim authId(2) As String
            Dim UnqId As String = Session("UNQID")
            ' The lookup is keyed by the session's UNQID together with the given menu id and key
            ' fields. The array is returned unchanged.
            authId = objUIFunctions.FnGetUnAuthorizedId(UnqId, MenuId, KeyFields)
            Return authId
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

    Protected WithEvents btnGetIt As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Holds the pipe-separated menu|screen|path|rights string that FnRetPageHdnVal reads.
    ''' </summary>
    Protected WithEvents HdnPageQryStrVal As System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Receives the screen type that FnShowMsgPage also passes to the client toolbar script.
    ''' </summary>
    Protected WithEvents HdnScrType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtGetIt As System.Web.UI.HtmlControls.HtmlInputText
    ''' <summary>
    ''' Holds the toolbar action code posted from the client, such as G, H or U.
    ''' </summary>
    Protected WithEvents ToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
End Class
