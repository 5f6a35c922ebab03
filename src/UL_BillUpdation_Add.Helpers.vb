' Helper routines for the bill-updation add page: toolbar actions that fetch a draft, history or
' unauthorised record; the Get-It jump to another screen; reading and writing named entries of the
' ColnEntVar array; and building the client script that shows an XML message. The toolbar and
' Get-It code read menu id, screen id, menu path and access rights from the pipe-separated
' HdnPageQryStrVal through FnRetPageHdnVal, positions 1 to 4. State is shared through Session keys
' made of a screen id plus "CALLED", through ViewState, and through the evOprtnTag entry in
' ColnEntVar, which decides whether a toolbar action redirects or runs in place. Message code
' parses StrRtnErrMsg as XML with an ERRMSG root and, on most paths, keeps it in ViewState
' afterwards.
Imports TTEXCEPTIONHANDLER
Imports System.Xml

Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTDateUtility
Imports WELNONOFRW.FRW.TTACR
Imports WELNONOFRW.FRW.TTTextMessages
Imports WELNONOFRW.FRW.TTToolBar
Imports WELNONOFRW.FRW.TTAuditTrail
Imports OM_CustInfo.OM_BillUpdation
Imports WELNONOFRW

Partial Public Class UL_BillUpdation_Add
    Inherits System.Web.UI.Page
#Region "Global Var"
#End Region

#Region "Bottom ToolBar Actions"
    ''' <summary>
    ''' Dispatches on the trimmed ToolTxt value. For G, H and U it first writes an audit entry
    ''' unless blnFrmShowMsg is set, then checks evOprtnTag. In view mode ("V") it records the
    ''' action in Session, switches the tag, saves state and redirects to StrAddPageName with the
    ''' same query values. In any other mode it runs the matching Proc method on this page and then
    ''' saves state. Any other ToolTxt value does nothing.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try
            ' Position 1 is the menu id, 2 the screen id, 3 the menu path and 4 the access rights,
            ' matching the order FnGetIt writes; a missing position yields an empty string.
            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Select Case ToolTxt.Value.Trim
                Case "G"

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The requested action is stored under a key specific to this screen id
                        ' before the page is left.
                        Session.Add(StrScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", "G")


                        ' Saving comes after FnChangeColValues, so the stored entity values
                        ' already carry "G" instead of "V".
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            ' Passing False to Redirect lets the current request finish instead of
                            ' ending the response at once; CHILD=YES is added only when
                            ' IsChildPage is set.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode the draft is fetched on this same page, and state is
                        ' saved after the fetch so it includes the fetched values.
                        FnChangeColValues("evOprtnTag", "G")
                        ProcGetDraftAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                    End If

                Case "H"

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If

                    ' Same pattern as G, with the history retrieval in place of the draft.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "H")

                        FnChangeColValues("evOprtnTag", "H")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "U"

                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If

                    ' Same pattern again, for unauthorised records.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "U")

                        FnChangeColValues("evOprtnTag", "U")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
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
#End Region

    ''' <summary>
    ''' Upper-cases the Get-It text box value and asks FnGetItCommon for the target screen. A
    ''' Nothing result puts focus back on the box. When HasValues is -1, it temporarily fills
    ''' HdnPageQryStrVal with the target's menu|screen|path|rights values, fills the target's
    ''' session entries, opens or redirects to PageType, and then puts the old hidden value back.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim FGTextValue As String = Request.Form("txtGetIt").ToUpper
            Dim StrOldPageQryStrVal As String
            Dim GtItRtnval As Collection = New Collection
            GtItRtnval = objUIFunctions.FnGetItCommon(FGTextValue, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(GtItRtnval) Then
                SetFocus("txtGetIt")
                Exit Function
            End If

            Session("BtnTriggered") = "btnGetIt"

            If GtItRtnval("HasValues") = -1 Then
                StrOldPageQryStrVal = HdnPageQryStrVal.Value
                ' The layout written here is the one FnRetPageHdnVal reads: menu id, screen id,
                ' menu path and access rights, separated by "|".
                HdnPageQryStrVal.Value = GtItRtnval("MnuId") + "|"
                HdnPageQryStrVal.Value += GtItRtnval("ScreenId") + "|"
                HdnPageQryStrVal.Value += GtItRtnval("MenuPath") + "|"
                HdnPageQryStrVal.Value += GtItRtnval("AccessRights")

                ' The target screen's CALLED entry is a single string of acronym, screen type,
                ' mode and key fields joined by StrSeperator; the mode is also stored separately
                ' as that screen's PrntTlBarAXN.
                Session(GtItRtnval("ScreenId") & "CALLED") = GtItRtnval("ScrAcronym") + StrSeperator
                Session(GtItRtnval("ScreenId") & "CALLED") += GtItRtnval("ScrType") + StrSeperator
                Session(GtItRtnval("ScreenId") & "CALLED") += GtItRtnval("Mode") + StrSeperator
                Session(GtItRtnval("ScreenId") & "CALLED") += GtItRtnval("KeyFields")
                Session(GtItRtnval("ScreenId") & "PrntTlBarAXN") = GtItRtnval("Mode")

                ' When SplitLength is above 1, screen type EV or N opens PageType through an
                ' OpenNewWindow startup script, and EV also sets evScrType. Any other type, or a
                ' SplitLength of 1 or less, redirects instead.
                If GtItRtnval("SplitLength") > 1 Then
                    If UCase(GtItRtnval("ScrType")) = "EV" Then
                        Session("evScrType") = "EV"
                        RegisterStartupScript("OpenNewWindow", GtItRtnval("PageType"))
                    ElseIf UCase(GtItRtnval("ScrType")) = "N" Then
                        RegisterStartupScript("OpenNewWindow", GtItRtnval("PageType"))
                    Else
                        Response.Redirect(GtItRtnval("PageType"), False)
                    End If
                Else
                    Response.Redirect(GtItRtnval("PageType"), False)
                End If
                ' Restoring the hidden value leaves this page's own menu, screen, path and rights
                ' in place after the navigation is issued.
                HdnPageQryStrVal.Value = StrOldPageQryStrVal
            End If


        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Updates INNERTEXT on every ColnEntVar entry whose NAME equals ItemName; the loop does not
    ''' stop at the first match, so duplicates are all changed. With Append, an old "AB" and an
    ''' ItemValue of "C" give "ABC"; without it, the value is "C".
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim intCntr, intUB As Integer
            Dim ObjOldValue As Object
            intUB = UBound(ColnEntVar)
            For intCntr = 0 To intUB
                If ColnEntVar(intCntr).Item("NAME") = ItemName Then
                    ObjOldValue = ColnEntVar(intCntr).Item("INNERTEXT")
                    ' A Collection item cannot be assigned in place, so the value is removed and
                    ' re-added under the same INNERTEXT key.
                    ColnEntVar(intCntr).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(intCntr).Add(ObjOldValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intCntr).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the INNERTEXT of the first entry whose NAME matches. It returns an empty string when
    ''' nothing matches or ColnEntVar is Nothing. The toolbar code uses it to test evOprtnTag for
    ''' "V".
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim intCntr, intUB As Integer
            Dim RtnValue As String = ""
            If Not IsNothing(ColnEntVar) Then
                intUB = UBound(ColnEntVar)
                For intCntr = 0 To intUB
                    If ColnEntVar(intCntr).Item("NAME") = ItemName Then
                        RtnValue = ColnEntVar(intCntr).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
            Return RtnValue
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Counts the child elements of the ERRMSG root whose name equals MsgType. Both sides are
    ''' upper-cased, the node name through XPath translate, so "Validations" matches either
    ''' &lt;VALIDATIONS&gt; or &lt;validations&gt;. It returns True on a match and the default False
    ''' otherwise; a document without ERRMSG makes SelectNodes throw.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim intCtrlCnt As Integer
            Dim objXNode, XEl As XmlNode
            Dim XDoc As New XmlDocument
            ' With XmlResolver set to Nothing, no external DTD or entity is fetched while loading;
            ' the other XML helpers here do the same.
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            objXNode = XDoc.SelectSingleNode("ERRMSG")
            intCtrlCnt = objXNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If intCtrlCnt > 0 Then
                Return True
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Fills the three ByRef outputs from the BTNTYPE, DEFFOCUS and DEFEVENT children of
    ''' ERRMSG/MSGBOXSET; a missing child makes InnerText throw.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim objXEl As XmlElement
            objXEl = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = objXEl("BTNTYPE").InnerText
            StrDefFocus = objXEl("DEFFOCUS").InnerText
            StrDefEvent = objXEl("DEFEVENT").InnerText
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Registers a script that shows StrRtnErrMsg through FnDispMsg. Button type, default focus and
    ''' default event come from MSGBOXSET when it is present, otherwise from the Action code. An
    ''' action code not listed below leaves all three settings empty.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim objXEl As XmlNode
            Dim XDoc As New XmlDocument
            Dim strScript, strScrType As String
            Dim StrBtnType, strdeffocus, strdefevent, strErrParam As String
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            objXEl = XDoc.SelectSingleNode("ERRMSG")

            If objXEl.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, strdeffocus, strdefevent)
            Else

                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        strdeffocus = "ok"
                        strdefevent = "ok"
                    Case "C", "A", "E"
                        ' Tag names are matched regardless of case. When a BRExceptions element is
                        ' present, the resource text is appended and the dialog asks yes/no.
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno"
                            strdeffocus = "yes"
                            strdefevent = "no"
                        Else
                            StrBtnType = "ok"
                            strdeffocus = "ok"
                            strdefevent = "ok"
                        End If
                    ' With a child page, CN puts the P039 resource text in the dialog's extra
                    ' parameter and makes yes both the default focus and the default event.
                    Case "CN"
                        If blnHasChildPage Then
                            strErrParam = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnType = "yesno"
                            strdeffocus = "yes"
                            strdefevent = "yes"
                        Else
                            StrBtnType = "ok"
                            strdeffocus = "ok"
                            strdefevent = "ok"
                        End If

                End Select

            End If
            ' An E action with an empty MSGVALUE shows no dialog and calls FnRetriveFromDs
            ' instead. Exiting here also skips saving StrRtnErrMsg to ViewState. Because And does
            ' not short-circuit, MSGVALUE is read for every action.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
                Exit Function
            Else
                ' The message and parameter sit inside single-quoted JavaScript literals, so they
                ' are escaped with JavaScriptStringEncode; the three button settings are inserted
                ' as they are.
                strScript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & strdeffocus & "','" & strdefevent & "','" & HttpUtility.JavaScriptStringEncode(strErrParam) & "');"

                ' After a toolbar action, a Process tag adds a call to FnAfterTBaction. Otherwise,
                ' a Validations tag restores the previous toolbar action from ViewState and
                ' rebuilds the toolbar buttons.
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    ' Screen type comes from ViewState, else "Y" for a page with a child page and
                    ' "N" otherwise; an empty string compares equal to Nothing here and falls
                    ' through to that default.
                    If Not ViewState("ScrType") = Nothing Then
                        strScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            strScrType = "Y"
                        Else
                            strScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(strScrType)
                    strScript += "FnAfterTBaction('" & Trim(strScrType) & "');"

                Else
                    If FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                        ToolTxt.Value = ViewState("PreTBAction")
                        If Not ViewState("ScrType") = Nothing Then
                            strScrType = ViewState("ScrType")
                        Else
                            If blnHasChildPage Then
                                strScrType = "Y"
                            Else
                                strScrType = "N"
                            End If
                        End If
                        HdnScrType.Value = Trim(strScrType)

                        strScript = strScript + "objTB.Build('" & Trim(strScrType) & "');objTB.fnChangeTBBtn('" & Trim(strScrType) & "');"
                    End If
                End If
                strScript += "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", strScript)
            End If

            ViewState("StrRtnErrMsg") = StrRtnErrMsg
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Sets the first element named TagName to the MSGVALUE text followed by value. The starting
    ''' text is always taken from MSGVALUE, whatever TagName is, and the one call here passes
    ''' MSGVALUE. Since InnerXml is set, markup in value is parsed as XML. For example, "Saved."
    ''' plus " Continue?" gives "Saved. Continue?". If no element has that name, XEle is Nothing and
    ''' the assignment throws.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim Doc As New XmlDocument
            Dim XEle As XmlElement
            Doc.XmlResolver = Nothing
            Doc.LoadXml(XMLStr)
            XEle = Doc.GetElementsByTagName(TagName).Item(0)
            XEle.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return Doc.InnerXml
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the inner XML of the first element with that name anywhere in the document, or an
    ''' empty string if there is none; FnShowMsgPage relies on that empty result to detect a blank
    ''' message.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim Doc As New XmlDocument
            Dim NL As XmlNodeList
            Dim ERRCode As XmlElement
            Doc.XmlResolver = Nothing
            Doc.LoadXml(Str)
            NL = Doc.GetElementsByTagName(TagName)
            If NL.Count > 0 Then
                Return NL(0).InnerXml
            End If
            Return ""
        Catch
            Throw
        End Try
    End Function

#Region "Purpose : This function returns the Menu Id or Page Id or Mode from page query string "
    ''' <summary>
    ''' Splits on "|" and returns the requested 1-based part, or an empty string when there are
    ''' fewer parts. For example, "M1|S2|P|R" with 2 gives "S2", and with 5 gives "". A position of
    ''' 0 indexes -1 and throws.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String

        Try
            Dim arrHdnPageQryStrVal(4) As String
            ' Split returns a new array, so the size declared above places no limit on the number
            ' of parts.
            arrHdnPageQryStrVal = Split(Value, "|")
            If Not arrHdnPageQryStrVal.Length < ForMenuOrScreenOrPathOrRights Then
                Return arrHdnPageQryStrVal(ForMenuOrScreenOrPathOrRights - 1)
            End If
            Return ""
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Screen Global Function"
    ''' <summary>
    ''' Passes the session's UNQID, the menu id and the key fields to
    ''' objUIFunctions.FnGetUnAuthorizedId and returns its result unchanged.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)

        Dim StrUnAuthId(2) As String

        Try
            Dim strUnqId As String = Session("UNQID")
            StrUnAuthId = objUIFunctions.FnGetUnAuthorizedId(strUnqId, MenuId, KeyFields)
            Return StrUnAuthId
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
