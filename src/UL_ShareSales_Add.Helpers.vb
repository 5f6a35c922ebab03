' Code-behind helpers for the share sales entry page. They handle the GetDraft, History and
' GetUnauthorised toolbar actions, the GetIt jump to another screen, and reading and writing named
' entries in ColnEntVar. They also turn the ERRMSG XML in StrRtnErrMsg into a client message-box
' script. Most routines read HdnPageQryStrVal, a pipe-delimited "menu|screen|path|rights" string,
' through FnRetPageHdnVal. The "evOprtnTag" entry in ColnEntVar and the per-screen "CALLED"
' session key carry the current operation between requests.
Imports System.Math
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Security
Imports System.Xml

Imports System.Web.UI.ScriptManager
Imports TTDataAccess
Imports CustInfo_DAL
Imports OM_CustInfo

Imports WELNONOFRW.FRW.TTDeveloper

Partial Public Class UL_ShareSales_Add
    Inherits System.Web.UI.Page

#Region " Toolbar Actions for GetDraft and GetHistory "

    ''' <summary>
    ''' Function to fire actions for GetDraft, GetHistory, GetUnauthorised
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        ' Each Try block here only rethrows with a bare Throw, which keeps the original stack
        ' trace and lets the caller handle the failure.
        Try

            ' Positions 1 to 4 of the hidden field go back into the redirect query string as MID,
            ' SCR, MPT and ACR.
            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            Dim StrMnuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)

            Dim StrAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' ToolTxt selects the branch: "G" is draft, "H" is history and "U" is unauthorised.
            ' All three branches have the same shape. When blnFrmShowMsg is True, the audit entry
            ' is skipped.
            If ToolTxt.Value.Trim = "G" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If

                ' With the operation tag at "V", the page is reloaded by redirect instead of
                ' running the action in place. The action letter is stored in session under the
                ' screen id followed by "CALLED". The tag is changed before the two storage calls
                ' so that what they take from ColnEntVar already holds the new tag.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        ' Passing False means the response is not ended. The method returns
                        ' normally and no ThreadAbortException reaches the Catch. CHILD=YES is
                        ' added only for child pages.
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & strScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & strScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    ' In-place path: the tag is set first, then the draft is loaded, and only then
                    ' is the collection stored.
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & strScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & strScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then

                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then

                    Session.Add(strScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & strScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & strScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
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


#Region "GetIt"
    Private Function FnGetIt()
        Try
            ' The typed GetIt text is upper-cased before lookup. The lookup is scoped to the
            ' current screen id, user and job role.
            Dim StrTxtGetIt As String = Request.Form("txtGetIt").ToUpper
            Dim colGetItResults As New Collection
            colGetItResults = objUIFunctions.FnGetItCommon(StrTxtGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), CType(Session("evUsrId"), String), CType(Session("evJobRole"), String))
            ' Nothing from the lookup means no navigation. Focus returns to the GetIt box.
            If IsNothing(colGetItResults) Then
                SetFocus("txtGetIt")
                Exit Function
            Else
                Session("BtnTriggered") = "btnGetIt"
                ' -1 is the Visual Basic value of True stored in the result collection.
                If colGetItResults("HasValues") = -1 Then
                    Dim HldPQSVal As String
                    ' The hidden field is temporarily overwritten with the target screen's menu,
                    ' screen, path and rights, then restored after navigation.
                    HldPQSVal = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = colGetItResults.Item("MnuId") + "|"
                    HdnPageQryStrVal.Value += colGetItResults.Item("ScreenId") + "|"
                    HdnPageQryStrVal.Value += colGetItResults.Item("MenuPath") + "|"
                    HdnPageQryStrVal.Value += colGetItResults.Item("AccessRights")
                    ' The target screen's CALLED entry becomes acronym, screen type, mode and key
                    ' fields, joined by StrSeperator.
                    Session.Item(colGetItResults.Item("ScreenId") & "CALLED") = colGetItResults.Item("ScrAcronym") + StrSeperator
                    Session.Item(colGetItResults.Item("ScreenId") & "CALLED") += colGetItResults.Item("ScrType") + StrSeperator
                    Session.Item(colGetItResults.Item("ScreenId") & "CALLED") += colGetItResults.Item("Mode") + StrSeperator
                    Session.Item(colGetItResults.Item("ScreenId") & "CALLED") += colGetItResults.Item("KeyFields")
                    Session.Item(colGetItResults.Item("ScreenId") & "PrntTlBarAXN") = colGetItResults.Item("Mode")
                    ' With SplitLength above 1, screen types "EV" and "N" open PageType in a new
                    ' window through a startup script. "EV" also sets evScrType. Every other case
                    ' redirects the current page.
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
                    ' Restoring works because Redirect(..., False) does not stop execution.
                    HdnPageQryStrVal.Value = HldPQSVal
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Common Functions "


    ''' <summary>
    ''' ColnEntVar is an array of Collections, each holding a "NAME" and an "INNERTEXT" item. The
    ''' loop has no early exit, so every entry whose NAME matches is updated. With no match, nothing
    ''' changes.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try

            Dim StrValue As Object
            For intCount As Integer = 0 To UBound(ColnEntVar)
                If ColnEntVar(intCount)("NAME") = ItemName Then
                    StrValue = ColnEntVar(intCount)("INNERTEXT")
                    ' A Collection item cannot be replaced in place. The old value is removed and
                    ' the new one added under the same key, which moves it to the end of that
                    ' entry's collection.
                    ColnEntVar(intCount).Remove("INNERTEXT")
                    If Append Then
                        ' Append example: with INNERTEXT "AB" and ItemValue "C", the stored value
                        ' becomes "ABC".
                        ColnEntVar(intCount).Add(StrValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intCount).Add(ItemValue, "INNERTEXT")
                    End If

                End If

            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the INNERTEXT of the first entry whose NAME matches. It returns "" when nothing
    ''' matches or ColnEntVar is Nothing. FnChangeColValues, by contrast, updates every match.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim StrValue As String
            StrValue = ""
            Dim intCount As Integer
            Dim intColMax As Integer
            If Not IsNothing(ColnEntVar) Then
                intColMax = UBound(ColnEntVar)
                For intCount = 0 To intColMax
                    If ColnEntVar(intCount)("NAME") = ItemName Then
                        StrValue = ColnEntVar(intCount)("INNERTEXT")
                        Exit For
                    End If

                Next
            End If
            Return StrValue
        Catch
            Throw
        End Try
    End Function


#End Region

#Region "Message Display"

    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XDoc As New XmlDocument
            Dim xMsgNode As XmlNode
            Dim i As Integer
            ' Clearing the resolver stops the parser from fetching external DTDs or entities
            ' referenced in the XML.
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            ' StrXML must have an ERRMSG root element.
            xMsgNode = XDoc.SelectSingleNode("ERRMSG")
            ' Only direct children of ERRMSG are matched, regardless of case. With no match the
            ' function returns False.
            i = xMsgNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If i > 0 Then
                Return True
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies BTNTYPE, DEFFOCUS and DEFEVENT from ERRMSG/MSGBOXSET into the three ByRef arguments.
    ''' A missing child element raises an exception, which is rethrown.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XMsgBoxSet As XmlElement
            XMsgBoxSet = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = XMsgBoxSet.Item("BTNTYPE").InnerText
            StrDefFocus = XMsgBoxSet.Item("DEFFOCUS").InnerText
            StrDefEvent = XMsgBoxSet.Item("DEFEVENT").InnerText
            XMsgBoxSet = Nothing
        Catch
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)

        Try

            Dim BtnType, DefEvent, DefFocus, ChildMsg As String
            Dim xErrNode As XmlNode
            Dim dispValue As String
            Dim XDoc As New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            xErrNode = XDoc.SelectSingleNode("ERRMSG")
            ' Settings supplied in the message XML take precedence over the defaults chosen from
            ' Action below.
            If xErrNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, BtnType, DefFocus, DefEvent)
            Else
                ' An Action not listed leaves BtnType, DefFocus and DefEvent as Nothing, so they
                ' enter the script as empty strings.
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        BtnType = "ok"
                        DefFocus = "ok"
                        DefEvent = "ok"
                    Case "C", "A", "E"
                        ' For save-type actions with business-rule exceptions, resource P038 is
                        ' appended to MSGVALUE. The box becomes yes/no with focus on yes and
                        ' default event no.
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            BtnType = "yesno"
                            DefFocus = "yes"
                            DefEvent = "no"
                        Else
                            BtnType = "ok"
                            DefFocus = "ok"
                            DefEvent = "ok"
                        End If
                    Case "CN"
                        ' Resource P039 is passed as the child message only for "CN" on a page
                        ' with child pages. Every other path sends an empty string.
                        If blnHasChildPage Then
                            ChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            BtnType = "yesno"
                            DefFocus = "yes"
                            DefEvent = "yes"

                        Else
                            BtnType = "ok"
                            DefFocus = "ok"
                            DefEvent = "ok"
                        End If
                End Select
            End If

            ' For Action "E" with an empty MSGVALUE, no box is shown and the data is reloaded
            ' instead. For example, with no MSGBOXSET, no BREXCEPTIONS and an empty MSGVALUE,
            ' FnRetriveFromDs runs and no script is registered. When BREXCEPTIONS exists, P038 has
            ' already filled MSGVALUE, so this branch is not taken.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                ' The XML is JavaScript-string-encoded so that quotes and line breaks cannot end
                ' the quoted argument early.
                dispValue = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & BtnType & "', 'Alert',true,'" & DefFocus & "','" & DefEvent & "','" & ChildMsg & "');"
                ' And does not short-circuit, so the PROCESS check parses the XML even when
                ' AfterTbAction is False. The screen type comes from ViewState, or else "Y" or "N"
                ' depending on whether the page has child pages.
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    Dim StrScrType As String
                    If Me.ViewState("ScrType") <> Nothing Then
                        StrScrType = Me.ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    dispValue = dispValue & "FnAfterTBaction('" & Trim(StrScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ' On validation messages, ToolTxt goes back to the toolbar action saved before
                    ' this one, and the toolbar is rebuilt for the screen type.
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    Dim StrScrType As String
                    If Me.ViewState("ScrType") <> Nothing Then
                        StrScrType = Me.ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    dispValue = dispValue & "objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
                End If
                dispValue = dispValue & "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", dispValue)

                ' The shown message is kept in ViewState so that it survives the postback.
                Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim xDoc As New XmlDocument
            xDoc.XmlResolver = Nothing
            xDoc.LoadXml(XMLStr)

            Dim xNL As System.Xml.XmlElement = xDoc.GetElementsByTagName(TagName).Item(0)
            ' The first element named TagName receives the current MSGVALUE content followed by
            ' value. MSGVALUE is always the source, whatever TagName is. The result is assigned as
            ' InnerXml, so value is parsed as markup, not as plain text. A missing tag raises an
            ' exception.
            xNL.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            Return xDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim xDoc As New XmlDocument
            xDoc.XmlResolver = Nothing
            xDoc.LoadXml(Str)
            Dim xNL As System.Xml.XmlNodeList
            xNL = xDoc.GetElementsByTagName(TagName)
            If xNL.Count > 0 Then
                ' InnerXml returns the content as markup, so entities stay escaped. The first
                ' match anywhere in the document is used.
                Return xNL(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " Page Query String Related "

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try

            Dim StrPageQsVal() As String = New String(4) {}

            StrPageQsVal = Split(Value, "|")
            ' The position is 1-based. For example, "M1|S2|P|R" with 2 returns "S2", and "M1|S2"
            ' with 3 returns "". The position must be 1 or more.
            If StrPageQsVal.Length < ForMenuOrScreenOrPathOrRights Then
                Return ""
            End If
            Return StrPageQsVal(ForMenuOrScreenOrPathOrRights - 1)


        Catch
            Throw
        End Try
    End Function
#End Region
#Region "To get list of operations under a screen "
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrArray(2) As String
            Dim UnqId As String = Session("UNQID")

            ' The session's UNQID, the menu id and the key fields are passed on, and the returned
            ' array is handed back unchanged.
            StrArray = objUIFunctions.FnGetUnAuthorizedId(UnqId, MenuId, KeyFields)
            Return StrArray
        Catch
            Throw

        End Try
    End Function
#End Region
End Class
