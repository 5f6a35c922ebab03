' Code-behind helpers for a web page that route the Get Draft, History and Get Unauthorised
' toolbar actions, follow Get-It navigation to another screen, and turn an XML error message into
' a client-side message box script. The hidden field HdnPageQryStrVal carries a pipe-separated
' "menu|screen|path|rights" string that FnRetPageHdnVal splits by 1-based position. The array
' ColnEntVar holds Collections keyed "NAME" and "INNERTEXT", and the operation tag "evOprtnTag" is
' read and written through FnRtnColValue and FnChangeColValues. StrRtnErrMsg is an XML string with
' an ERRMSG root that the tag helpers and FnShowMsgPage parse and rewrite.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.HttpServerUtility
Imports System.Web.UI.Page
Imports System.Xml
Imports System.Xml.XPath
Imports System.Web.UI.HtmlControls
Imports system.Reflection
Imports Microsoft.VisualBasic.Strings
Imports System.Web.UI.WebControls
Imports System.Dynamic
Imports TTClsImport
Imports OM_CustInfo
Imports WELNONOFRW.FRW.TTFactory.ClientFactory
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONO.FRW.TTFunctions.clsFunctionCall
Imports Systemframework.FRW
Imports System.Web.Script.Serialization
Partial Public Class UL_ShareClosure_Add
    Inherits System.Web.UI.Page


#Region " VARIABLE Decleration"


#End Region
#Region " Functions Related To ToolBarAction Triggered From Get It Function"
    'Here we Write Get it Toolbar Actions's subs and functions
    'Common function for Get it toolbar Action
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        ' The branch is chosen from the trimmed ToolTxt value, not from Action; a value other than
        ' G, H or U does nothing.
        Try
            Dim StrMnuId As String
            Dim StrAcr As String
            Dim StrScrId As String
            Dim StrMPT As String
            ' Example: a hidden value "M1|S2|P3|R4" gives menu "M1", screen "S2", path "P3" and
            ' rights "R4"; a missing position yields "".
            StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim() = "G" Then
                ' The audit row is written only when blnFrmShowMsg is False.
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), (Format(DateAndTime.Now.Date, Global_asax.DateFormat)), "GetDraft")
                End If
                ' When the operation tag is "V", the action is not run here: the requested letter
                ' is stored in Session under the screen id plus "CALLED", the tag is changed,
                ' entity and dataset values are persisted, and the request is redirected to
                ' StrAddPageName with the same parameters. The tag must change before
                ' AsgnEntColintoStorage so the persisted collection carries the new tag.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    ' Child pages add CHILD=YES to the same query string; passing False to
                    ' Redirect lets the request finish instead of aborting the thread.
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    ' Outside "V" mode the draft is fetched in place; the tag is set first and
                    ' storage and session are refreshed afterwards so they hold the retrieved
                    ' values.
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim() = "H" Then
                ' History mirrors the draft branch, with its own audit text, session letter "H"
                ' and ProcGetHistoryAction.
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), (Format(DateAndTime.Now.Date, Global_asax.DateFormat)), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim() = "U" Then
                ' Get Unauthorised mirrors the draft branch, with session letter "U" and
                ' ProcGetUnauthorised.
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), (Format(DateAndTime.Now.Date, Global_asax.DateFormat)), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U")
                    ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            End If
        Catch ex As Exception
            ' Rethrowing with a bare Throw keeps the original stack trace.
            Throw
        End Try
    End Function
#End Region
#Region " Configuration for GetIt Function"
    ''' <summary>
    ''' Resolves the uppercased Get-It text through objUIFunctions.FnGetItCommon, then hands the
    ''' target screen its mode and key fields through Session and navigates there by redirect or by
    ''' a new-window script.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim ColcmnData As Collection
            Dim txtGetIt As String
            Dim StrOldPageQryStrVal As String
            txtGetIt = Request.Form("txtGetIt").ToUpper
            ColcmnData = New Collection
            ColcmnData = objUIFunctions.FnGetItCommon(txtGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            ' A Nothing result means no screen matched, so only the input box regains focus.
            If IsNothing(ColcmnData) Then
                SetFocus("txtGetIt")
            Else
                'For applying loader to browse button
                Session("BtnTriggered") = "btnGetIt"
                ' HasValues is compared with -1, the integer form of True in VB, so a Boolean True
                ' also passes.
                If ColcmnData("HasValues") = -1 Then
                    StrOldPageQryStrVal = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = ColcmnData("MnuId") + "|"
                    HdnPageQryStrVal.Value += ColcmnData("ScreenId") + "|"
                    HdnPageQryStrVal.Value += ColcmnData("MenuPath") + "|"
                    HdnPageQryStrVal.Value += ColcmnData("AccessRights")
                    ' The target screen's "CALLED" entry is built as acronym, screen type, mode
                    ' and key fields joined by StrSeperator, in that order.
                    Session.Item(ColcmnData("ScreenId") & "CALLED") = ColcmnData("ScrAcronym") + StrSeperator
                    Session.Item(ColcmnData("ScreenId") & "CALLED") += ColcmnData("ScrType") + StrSeperator
                    Session.Item(ColcmnData("ScreenId") & "CALLED") += ColcmnData("Mode") + StrSeperator
                    Session.Item(ColcmnData("ScreenId") & "CALLED") += ColcmnData("KeyFields")
                    Session.Item(ColcmnData("ScreenId") & "PrntTlBarAXN") = ColcmnData("Mode")
                    ' With a SplitLength above 1, screen types "EV" and "N" open the page in a new
                    ' window via startup script and any other type redirects; "EV" also sets
                    ' evScrType.
                    If ColcmnData("SplitLength") > 1 Then
                        Select Case UCase(ColcmnData("ScrType"))
                            Case "EV"
                                Session("evScrType") = "EV"
                                RegisterStartupScript("OpenNewWindow", ColcmnData("PageType"))
                            Case "N"
                                RegisterStartupScript("OpenNewWindow", ColcmnData("PageType"))
                            Case Else
                                Response.Redirect(ColcmnData("PageType"), False)
                        End Select
                    Else
                        Response.Redirect(ColcmnData("PageType"), False)
                    End If
                    ' The hidden field is restored so this page keeps its own
                    ' "menu|screen|path|rights" string after the target's values were used.
                    HdnPageQryStrVal.Value = StrOldPageQryStrVal

                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Scans every entry of ColnEntVar and replaces INNERTEXT on each one whose NAME matches, so
    ''' duplicate names are all updated and an unknown name changes nothing. A Collection item
    ''' cannot be reassigned by key, so it is removed and re-added, which moves it to the end of
    ''' that Collection.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim i As Integer
            Dim StrInnrTxt As Object
            For i = 0 To UBound(ColnEntVar)
                If ColnEntVar(i)("NAME") = ItemName Then
                    StrInnrTxt = ColnEntVar(i)("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")
                    ' With Append, the old and new texts are joined, e.g. "AB" plus "C" gives
                    ' "ABC".
                    If Append = True Then
                        ColnEntVar(i).Add((StrInnrTxt + ItemValue), "INNERTEXT")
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
    ''' Returns the INNERTEXT of the first entry whose NAME matches, or "" when none matches or
    ''' ColnEntVar is Nothing.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim i, cnt As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                cnt = UBound(ColnEntVar)
                For i = 0 To cnt
                    If ColnEntVar(i)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(i)("INNERTEXT")
                        Exit Function
                    End If
                Next
            End If

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Tells whether ERRMSG has a direct child named MsgType, ignoring case; the resolver is
    ''' cleared so no external resources are loaded while parsing.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim xnode As System.Xml.XmlNode
            Dim Xdoc As System.Xml.XmlDocument
            Dim MsgNdsCnt As Integer
            Xdoc = New System.Xml.XmlDocument
            Xdoc.XmlResolver = Nothing
            Xdoc.LoadXml(StrXML)
            xnode = Xdoc.SelectSingleNode("ERRMSG")
            ' This counts direct children of the ERRMSG root with the tag name, in any case.
            MsgNdsCnt = xnode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            ' The return value stays at its default of False when no child matched.
            If MsgNdsCnt > 0 Then FnIsMsgTypeExist = True

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Copies BTNTYPE, DEFFOCUS and DEFEVENT from ERRMSG/MSGBOXSET into the ByRef arguments for
    ''' FnShowMsgPage.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As System.Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim xnode As System.Xml.XmlElement
            xnode = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = xnode("BTNTYPE").InnerText
            StrDefFocus = xnode("DEFFOCUS").InnerText
            StrDefEvent = xnode("DEFEVENT").InnerText
            xnode = Nothing
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Builds and registers the FnDispMsg script for StrRtnErrMsg. Button settings come from
    ''' MSGBOXSET when the XML has one, otherwise from the action code; a Process message after a
    ''' toolbar action or a Validations message then appends further toolbar script.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim xnode As System.Xml.XmlNode
            Dim Xdoc As System.Xml.XmlDocument
            Dim StrErrScipt As String
            Dim StrBtnType As String
            Dim StrDefFocus As String
            Dim StrDefEvent As String
            Dim StrScrType As String
            Dim blnIsMsgTypeExist As Boolean
            Dim StrChildMsg As String

            Xdoc = New System.Xml.XmlDocument
            Xdoc.XmlResolver = Nothing
            Xdoc.LoadXml(StrRtnErrMsg)
            xnode = Xdoc.SelectSingleNode("ERRMSG")
            If xnode.SelectNodes("MSGBOXSET").Count > 0 Then
                'To set the Message boxes according to the options shown at Page through XML
                FnMsgBoxSettings(Xdoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    ' Actions not listed in any case leave the three settings unset, so they
                    ' appear as empty strings in the script.
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        'To set the Message boxes according to the different toolbar actions
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        'To set the Message boxes according to the different toolbar actions
                        blnIsMsgTypeExist = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        ' A BRExceptions message gets the P038 resource text appended to MSGVALUE
                        ' and a yes/no box with focus on yes and default event no.
                        If blnIsMsgTypeExist = True Then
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
                        ' With a child page, the CN action gets a yes/no box and the P039 resource
                        ' text is passed as the extra child message.
                        If blnHasChildPage = True Then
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
            ' For the "E" action with an empty MSGVALUE, no message is shown and FnRetriveFromDs
            ' runs instead.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                ' The message and child text are JavaScript-string encoded because they are placed
                ' inside single-quoted script arguments.
                StrErrScipt = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrChildMsg) & "');"
                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then
                    ' Comparing with Nothing using <> treats an empty string as Nothing, so an
                    ' empty ScrType falls back to "Y" for a page with a child page and "N"
                    ' otherwise.
                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = ViewState("ScrType")
                    ElseIf blnHasChildPage = True Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrErrScipt += "FnAfterTBaction('" & Trim(StrScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
                    ' On a Validations message the toolbar text returns to the action saved in
                    ' ViewState("PreTBAction") and the toolbar is rebuilt for the screen type.
                    ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = ViewState("ScrType")
                    ElseIf blnHasChildPage = True Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If
                    HdnScrType.Value = Trim(StrScrType)

                    StrErrScipt += "objTB.Build('" & Trim(StrScrType) & "');"
                    StrErrScipt += "objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
                End If
                StrErrScipt += "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrErrScipt)
                ' The final message, including any appended resource text, is kept in ViewState
                ' for later postbacks.
                ViewState("StrRtnErrMsg") = StrRtnErrMsg

            End If

        Catch
            Throw
        End Try

    End Function
    'For setting Tag value
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim DomDoc As System.Xml.XmlDocument
            Dim NodeElmt As System.Xml.XmlElement
            DomDoc = New System.Xml.XmlDocument
            DomDoc.XmlResolver = Nothing
            DomDoc.LoadXml(XMLStr)
            NodeElmt = DomDoc.GetElementsByTagName(TagName).Item(0)
            NodeElmt.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return DomDoc.InnerXml
        Catch
            Throw
        End Try
    End Function
    'For getting Tag value
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            'Return the Tagvaly of specific Nodes passing by Tagname
            Dim XmlDocum As New XmlDocument
            Dim xml_Nodes As XmlNodeList
            XmlDocum.XmlResolver = Nothing
            XmlDocum.LoadXml(Str)
            ' The element is searched anywhere in the document, and only the first match is used.
            xml_Nodes = XmlDocum.GetElementsByTagName(TagName)
            If xml_Nodes.Count > 0 Then
                Return xml_Nodes(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the 1-based field of a pipe-separated string, e.g. position 4 of "M1|S2|P3" gives ""
    ''' because only three fields exist.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim Getit() As String
            ReDim Getit(4)
            ' Split replaces the array sized by ReDim, so its final length depends only on the
            ' number of separators.
            Getit = Split(Value, "|")
            If Getit.Length >= ForMenuOrScreenOrPathOrRights Then
                Return Getit(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Asks objUIFunctions for the unauthorised record id using the session's UNQID and returns
    ''' whatever array that call produces in place of the local three-element one.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrUnAuthIdWithScrTyp(2) As String
            Dim StrUnqid As String

            StrUnqid = Session("UNQID")
            StrUnAuthIdWithScrTyp = objUIFunctions.FnGetUnAuthorizedId(StrUnqid, MenuId, KeyFields)
            Return StrUnAuthIdWithScrTyp

        Catch
            Throw
        End Try
    End Function
#End Region


End Class
