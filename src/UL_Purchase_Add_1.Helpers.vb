' The page's toolbar modes, its jump to another screen by typed code, and its message dialogs
' built from ERRMSG XML. They share several pieces of state. ColnEntVar is a list of
' NAME/INNERTEXT collections, read by FnRtnColValue and written by FnChangeColValues. The hidden
' field HdnPageQryStrVal holds "menu|screen|path|rights", which FnRetPageHdnVal splits. The XML in
' StrRtnErrMsg is turned into a dialog script by FnShowMsgPage with help from the XML helpers.
' Toolbar actions change the evOprtnTag value first, then call the storage routines.
Imports System.Xml
Imports WELNONOFRW
Imports WELNONO.FRW

Partial Public Class UL_Purchase_Add_1
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Acts only when ToolTxt holds "G", "H" or "U"; any other value does nothing, and the Action
    ''' argument is not read. Passing blnFrmShowMsg as True skips the audit insert.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Dim StrMenuId, StrScrId, StrMPT, StrAcnRt As String
        Try
            ' Positions 1 to 4 of the hidden field; with "M1|S2|P3|R4", StrScrId is "S2", and a
            ' missing position gives "".
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcnRt = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            If ToolTxt.Value.Trim = "G" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                ' In view mode ("V"), the requested mode is recorded in session under the screen
                ' id plus "CALLED" and the tag is switched. The add page is then reloaded with the
                ' four identifiers. In any other mode the page stays put and runs the draft
                ' procedure instead.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        ' Passing False to Redirect lets the request end normally instead of
                        ' aborting it; the query string gets CHILD=YES only for child pages.
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcnRt & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcnRt & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    ' The tag already reads "G" when ProcGetDraftAction and the storage calls run.
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf ToolTxt.Value.Trim = "H" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                ' Follows the same pattern as the "G" branch, with "H" and the history procedure.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcnRt & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcnRt & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf ToolTxt.Value.Trim = "U" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                ' Follows the same pattern again, with "U" and the unauthorised-records procedure.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcnRt & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcnRt & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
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

    ''' <summary>
    ''' Sends the uppercased txtGetIt entry, the current screen id, the user and the job role to
    ''' FnGetItCommon. When nothing comes back, focus returns to the box and nothing else happens.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim StrGetItText As String = Request.Form("txtGetIt").ToUpper
            Dim ClnRtnVal As New Collection
            ClnRtnVal = objUIFunctions.FnGetItCommon(StrGetItText, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session.Item("evUsrId"), Session.Item("evJobRole"))
            If IsNothing(ClnRtnVal) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"
            If ClnRtnVal("HasValues") = True Then
                Dim OldPageQryStrVal As String
                OldPageQryStrVal = HdnPageQryStrVal.Value
                ' Briefly rewrites the hidden field with the target screen's identifiers, in the
                ' order FnRetPageHdnVal reads them.
                HdnPageQryStrVal.Value = ClnRtnVal("MnuId") + "|"
                HdnPageQryStrVal.Value += ClnRtnVal("ScreenId") + "|"
                HdnPageQryStrVal.Value += ClnRtnVal("MenuPath") + "|"
                HdnPageQryStrVal.Value += ClnRtnVal("AccessRights")
                ' The target's "CALLED" entry becomes acronym, type, mode and key fields, joined
                ' by StrSeperator; for example "ABC", "N", "V", "K1" gives "ABC" & sep & "N" & sep
                ' & "V" & sep & "K1".
                Session.Item(ClnRtnVal("ScreenId") & "CALLED") = ClnRtnVal("ScrAcronym") + StrSeperator
                Session.Item(ClnRtnVal("ScreenId") & "CALLED") += ClnRtnVal("ScrType") + StrSeperator
                Session.Item(ClnRtnVal("ScreenId") & "CALLED") += ClnRtnVal("Mode") + StrSeperator
                Session.Item(ClnRtnVal("ScreenId") & "CALLED") += ClnRtnVal("KeyFields")
                Session.Item(ClnRtnVal("ScreenId") & "PrntTlBarAXN") = ClnRtnVal("Mode")

                ' When SplitLength is above 1, types "EV" and "N" register the PageType value as
                ' an "OpenNewWindow" startup script, and "EV" also sets evScrType. Every other
                ' case redirects to PageType.
                If ClnRtnVal("SplitLength") > 1 Then
                    Select Case UCase(ClnRtnVal("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", ClnRtnVal("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", ClnRtnVal("PageType"))
                        Case Else
                            Response.Redirect(ClnRtnVal("PageType"), False)
                    End Select
                Else
                    Response.Redirect(ClnRtnVal("PageType"), False)
                End If
                ' Puts back the page's own menu|screen|path|rights string saved in OldPageQryStrVal, so
                ' later postbacks of this page carry its own identifiers again.
                HdnPageQryStrVal.Value = OldPageQryStrVal
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Updates every entry whose NAME matches, not only the first; when nothing matches, nothing
    ''' changes. A Collection item cannot be reassigned, so INNERTEXT is removed and added again.
    ''' With Append, the new text follows the old: "AB" plus "C" gives "ABC".
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim Index As Integer
            Dim chngval As Object
            For Index = 0 To UBound(ColnEntVar)
                If ColnEntVar(Index)("NAME") = ItemName Then
                    chngval = ColnEntVar(Index)("INNERTEXT")
                    ColnEntVar(Index).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(Index).Add(chngval + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(Index).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the INNERTEXT of the first matching NAME. It returns "" when there is no match or
    ''' when ColnEntVar is Nothing.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                Dim Index As Integer
                For Index = 0 To UBound(ColnEntVar)
                    If ColnEntVar(Index)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(Index)("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' MsgType is uppercased to match the translated names, so "Validations" finds
    ''' &lt;validations&gt; or &lt;VALIDATIONS&gt;. With no match, the result keeps its default of
    ''' False.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim xdoc As New XmlDocument
            Dim xelm As XmlNode
            Dim MsgCount As Integer
            xdoc.LoadXml(StrXML)
            xelm = xdoc.SelectSingleNode("ERRMSG")
            ' Counts child elements of the ERRMSG root with this name, in any case. A missing root
            ' throws.
            MsgCount = xelm.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If MsgCount > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fills the three ByRef outputs from the BTNTYPE, DEFFOCUS and DEFEVENT children of MSGBOXSET;
    ''' if any child is missing, reading its InnerText throws.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim Xnode As XmlElement
            Xnode = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = Xnode.Item("BTNTYPE").InnerText
            StrDefFocus = Xnode.Item("DEFFOCUS").InnerText
            StrDefEvent = Xnode.Item("DEFEVENT").InnerText
            Xnode = Nothing
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' A MSGBOXSET element overrides the button settings; otherwise Action picks them. The dialog
    ''' text is StrRtnErrMsg, and Msg is passed only as the extra text for the "CN" case.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim XDoc As New XmlDocument
            Dim Msg, StrScrType As String
            Dim XNd As XmlNode
            Dim StrBtnType, StrDefFocus, StrDefEvent As String
            XDoc.LoadXml(StrRtnErrMsg)
            XNd = XDoc.SelectSingleNode("ERRMSG")
            If XNd.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    ' These actions get a plain OK dialog.
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    ' A BRExceptions element turns the dialog into yes/no, focused on yes and
                    ' defaulting to no. Resource P038 is appended to MSGVALUE.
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
                    ' Only pages with child pages get the yes/no dialog and the P039 resource text
                    ' in Msg.
                    Case "CN"
                        If blnHasChildPage = True Then
                            Msg = objTdll.FNReadResource("P039", strlang, "MSG")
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
            ' For "E", an empty MSGVALUE means no dialog and FnRetriveFromDs runs instead. When
            ' BRExceptions was present, the appended P038 text makes MSGVALUE non-empty, so the
            ' dialog is shown.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                Dim StrScript As String
                ' Each value is JavaScript-encoded because it is placed inside a single-quoted
                ' script literal.
                StrScript = "<SCRIPT language='javascript'>FnDispMsg('" & System.Web.HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & System.Web.HttpUtility.JavaScriptStringEncode(StrBtnType) & "', 'Alert',true,'" & System.Web.HttpUtility.JavaScriptStringEncode(StrDefFocus) & "','" & System.Web.HttpUtility.JavaScriptStringEncode(StrDefEvent) & "','" & System.Web.HttpUtility.JavaScriptStringEncode(Msg) & "');"
                ' Process wins over Validations when AfterTbAction is True. The screen type comes
                ' from ViewState, or else is "Y" with child pages and "N" without; it is stored in
                ' HdnScrType and passed to FnAfterTBaction.
                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then
                    If Not ViewState.Item("ScrType") = Nothing Then
                        StrScrType = ViewState.Item("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrScript = StrScript + "FnAfterTBaction('" & Trim(StrScrType) & "');"
                Else
                    ' For validation messages, ToolTxt goes back to the toolbar action saved in
                    ' PreTBAction. The toolbar is then rebuilt with the same screen-type rule.
                    If FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
                        ToolTxt.Value = ViewState.Item("PreTBAction")
                        If Not ViewState.Item("ScrType") = Nothing Then
                            StrScrType = ViewState.Item("ScrType")
                        Else
                            If blnHasChildPage Then
                                StrScrType = "Y"
                            Else
                                StrScrType = "N"
                            End If
                        End If
                        HdnScrType.Value = Trim(StrScrType)
                        StrScript = StrScript + "objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
                    End If
                End If
                StrScript = StrScript + "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrScript)
                ' The message XML is kept in ViewState once the script is registered.
                ViewState.Item("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets the first element named TagName to the current MSGVALUE content followed by value;
    ''' MSGVALUE is read whatever TagName is. For example, "Saved." plus "X" gives "Saved.X". The
    ''' value is parsed as markup, and a missing tag throws. Returns the whole document as a string.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim xdoc As New XmlDocument
            xdoc.LoadXml(XMLStr)
            Dim TmpEle As XmlElement = xdoc.GetElementsByTagName(TagName).Item(0)
            TmpEle.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            FnSetTagValue = xdoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the inner markup of the first element with that name at any depth, or "" when there
    ''' is none; XML that cannot be parsed throws.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XDoc As New XmlDocument
            XDoc.LoadXml(Str)
            Dim XnodeLst As XmlNodeList
            XnodeLst = XDoc.GetElementsByTagName(TagName)
            If XnodeLst.Count > 0 Then
                FnGetTagValue = XnodeLst(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The position is 1-based: for "M1|S2", 2 gives "S2" and 4 gives "". A position of 0 or less
    ''' passes the length test but then indexes below zero and throws. Split replaces the
    ''' preallocated array.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Int32) As String
        Try
            Dim StrAry(4) As String
            StrAry = Split(Value, "|")
            If StrAry.Length >= ForMenuOrScreenOrPathOrRights Then
                Return StrAry(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Passes the session UNQID along with the menu id and key fields, and returns whatever
    ''' FnGetUnAuthorizedId produces.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrRtnVal(2) As String
            StrRtnVal = objUIFunctions.FnGetUnAuthorizedId(Session("UNQID"), MenuId, KeyFields)
            Return StrRtnVal
        Catch
            Throw
        End Try
    End Function
End Class
