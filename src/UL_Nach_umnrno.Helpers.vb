' Helpers for a web page that run the Get Draft, History and Unauthorised toolbar actions, the
' GetIt quick-navigation box, and the display of message XML returned by the business layer. The
' hidden field HdnPageQryStrVal holds a pipe-separated menu id, screen id, menu path and access
' rights, and FnRetPageHdnVal reads it by 1-based position. The array ColnEntVar holds keyed
' collections with NAME and INNERTEXT entries; FnRtnColValue reads them and FnChangeColValues
' rewrites them, and the toolbar actions use both through the evOprtnTag entry. FnShowMsgPage
' parses the ERRMSG document in StrRtnErrMsg with the smaller XML helpers, picks the message box
' buttons, and registers client script that shows the message.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class UL_Nach_umnrno
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs the toolbar action named in ToolTxt, which is G, H or U; any other value does nothing.
    ''' If evOprtnTag is "V", the record is stored and the browser is sent to StrAddPageName to be
    ''' reopened in that mode. Otherwise the fetch runs on this page. Each Catch in this file only
    ''' rethrows, so the caller receives the original exception.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrMenuId As String
            Dim StrScrId As String
            Dim StrMPth As String
            Dim StrACR As String
            ' Positions 1 to 4 follow the order that FnGetIt writes into the hidden field: menu
            ' id, screen id, menu path and access rights.
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPth = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Select Case ToolTxt.Value.Trim
                Case "G"
                    'audit trail
                    If blnFrmShowMsg = False Then
                        ' The audit row is skipped when blnFrmShowMsg is True, which happens when
                        ' the call comes from the message flow.
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Date.Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    'check whether the open is called from History or GetDraft
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The session key, screen id plus "CALLED", tells the add page which mode
                        ' it was opened for.
                        Session.Add(StrScrId & "CALLED", "G")
                        ' The tag is changed before AsgnEntColintoStorage, so the stored copy
                        ' already carries the new mode and no longer reads "V".
                        FnChangeColValues("evOprtnTag", "G")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' Passing False to Redirect does not end the request here, so the code
                            ' after it still runs and the method then returns normally. CHILD=YES
                            ' is added only for child pages.
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPth & "&SCRTYP=" & StrScrType & "&CHILD=" & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPth & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "G")
                        ' Here evOprtnTag was not "V", so the draft is loaded in place and then
                        ' stored, with no redirect.
                        ProcGetDraftAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If

                ' History follows the same steps as G, using the letter H and
                ' ProcGetHistoryAction.
                Case "H"
                    'audit trail
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Date.Now.Date, Global_asax.DateFormat), "History")
                    End If
                    'check whether the open is called from History or GetDraft
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", "H")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPth & "&SCRTYP=" & StrScrType & "&CHILD=" & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPth & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If

                ' Unauthorised follows the same steps as G, using the letter U and
                ' ProcGetUnauthorised.
                Case "U"
                    'audit trail
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Date.Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    'check whether the open is called from History or GetDraft
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", "U")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPth & "&SCRTYP=" & StrScrType & "&CHILD=" & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPth & "&SCRTYP=" & StrScrType, False)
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
    ''' Handles the GetIt box. It looks up the upper-cased entry for this screen, user and job role,
    ''' then opens the target screen in the way its type requires.
    ''' </summary>
    Private Function FnGetIt()
        Dim objGetIt As Collection
        Dim StrTmp As String
        Try
            StrTmp = Request.Form.Item("txtGetIt").ToUpper
            objGetIt = New Collection
            objGetIt = objUIFunctions.FnGetItCommon(StrTmp, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), CStr(Session("evUsrId")), CStr(Session("evJobRole")))
            ' A lookup that returns Nothing leaves the user on this page, with focus back in the
            ' box.
            If IsNothing(objGetIt) = True Then
                SetFocus("txtGetIt")
                Exit Function
            End If

            'Need to go to screen
            Session.Item("BtnTriggered") = "btnGetIt"

            ' The value -1 is Visual Basic's True, so this branch runs only when the lookup found
            ' a target.
            If objGetIt.Item("HasValues") = -1 Then

                ' The hidden field is overwritten with the target's values below and restored at
                ' the end of this branch.
                Dim QryStrStore As String
                QryStrStore = HdnPageQryStrVal.Value

                ' This writes the same pipe order that FnRetPageHdnVal reads back.
                HdnPageQryStrVal.Value = objGetIt.Item("MnuId") + "|"
                HdnPageQryStrVal.Value += objGetIt.Item("ScreenId") + "|"
                HdnPageQryStrVal.Value += objGetIt.Item("MenuPath") + "|"
                HdnPageQryStrVal.Value += objGetIt.Item("AccessRights")

                'Session Handling
                Session.Item(objGetIt.Item("ScreenId") & "CALLED") = objGetIt.Item("ScrAcronym") + StrSeperator
                ' The CALLED entry holds the acronym, screen type, mode and key fields joined by
                ' StrSeperator, and PrntTlBarAXN keeps the mode on its own.
                Session.Item(objGetIt.Item("ScreenId") & "CALLED") += objGetIt.Item("ScrType") + StrSeperator
                Session.Item(objGetIt.Item("ScreenId") & "CALLED") += objGetIt.Item("Mode") + StrSeperator
                Session.Item(objGetIt.Item("ScreenId") & "CALLED") += objGetIt.Item("KeyFields")
                Session.Item(objGetIt.Item("ScreenId") & "PrntTlBarAXN") = objGetIt.Item("Mode")

                ' When SplitLength is above 1, EV and N screens are opened through a startup
                ' script built from PageType, and every other type is redirected. A SplitLength of
                ' 1 or less always redirects.
                If objGetIt.Item("SplitLength") > 1 Then
                    Select Case UCase(objGetIt.Item("ScrType"))
                        Case "EV"
                            Session.Item("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", CStr(objGetIt.Item("PageType")))
                        Case "N"

                            RegisterStartupScript("OpenNewWindow", CStr(objGetIt.Item("PageType")))
                        Case Else

                            Response.Redirect(objGetIt.Item("PageType"), False)
                    End Select
                Else
                    Response.Redirect(objGetIt.Item("PageType"), False)
                End If
                ' Because the redirects pass False, this restore also runs after a redirect.
                HdnPageQryStrVal.Value = QryStrStore
            End If
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Sets the INNERTEXT of every ColnEntVar entry whose NAME matches ItemName, not only the first
    ''' match. Unlike FnRtnColValue, it does not check ColnEntVar for Nothing, so the array must
    ''' already exist.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim StrTmp As Object
            For Cnt = 0 To UBound(ColnEntVar, 1)
                If ColnEntVar(Cnt).Item("NAME") = ItemName Then
                    StrTmp = ColnEntVar(Cnt).Item("INNERTEXT")
                    ' A Collection item cannot be reassigned under the same key, so the old item
                    ' is removed and re-added.
                    ColnEntVar(Cnt).Remove("INNERTEXT")
                    If Append = True Then
                        ' With Append True, INNERTEXT "AB" and ItemValue "C" give "ABC".
                        ColnEntVar(Cnt).Add(StrTmp + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(Cnt).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the INNERTEXT of the first entry whose NAME matches. A missing array or no match
    ''' returns "".
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            If IsNothing(ColnEntVar) <> True Then
                For Cnt = 0 To UBound(ColnEntVar, 1)
                    If ColnEntVar(Cnt).Item("NAME") = ItemName Then
                        Return ColnEntVar(Cnt).Item("INNERTEXT")
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reports whether the ERRMSG root has a direct child element named MsgType, ignoring case. For
    ''' example, MsgType "Validations" matches an element named VALIDATIONS or validations.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean

        Try
            Dim xDoc As New System.Xml.XmlDocument
            Dim RtNode, eleMsgXML As System.Xml.XmlNode, nodelist, NodeListRW As System.Xml.XmlNodeList, lenRW As Integer
            xDoc.LoadXml(StrXML)
            RtNode = xDoc.SelectSingleNode("ERRMSG")
            ' translate upper-cases each child's name so it can be compared with the upper-cased
            ' MsgType.
            nodelist = RtNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']")
            lenRW = nodelist.Count()
            ' When there is no match, the function falls through and returns the Boolean default,
            ' False.
            If lenRW > 0 Then
                Return True
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies BTNTYPE, DEFFOCUS and DEFEVENT from ERRMSG/MSGBOXSET into the three ByRef arguments.
    ''' All three child elements must be present, or reading InnerText fails.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As System.Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim RtNode As System.Xml.XmlElement
        Try
            RtNode = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = RtNode.Item("BTNTYPE").InnerText
            StrDefFocus = RtNode.Item("DEFFOCUS").InnerText
            StrDefEvent = RtNode.Item("DEFEVENT").InnerText
            RtNode = Nothing
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Shows StrRtnErrMsg as a client message box. Buttons come from MSGBOXSET when the business
    ''' layer supplies it, or otherwise from Action. Follow-up toolbar script is added depending on
    ''' whether the XML carries Process or Validations entries.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)

        ' The local StrScrType hides the class field of that name. Values set here reach
        ' only the script built below, never the redirects in FnGHUToolBarAction.
        Dim StrScript As String, StrScrType As String, StrBtnType As String, StrDefFocus As String, StrDefEvent As String, StrChildMsg As String
        Try
            Dim xDoc As New System.Xml.XmlDocument
            Dim xRtNode As System.Xml.XmlNode
            xDoc.LoadXml(StrRtnErrMsg)
            xRtNode = xDoc.SelectSingleNode("ERRMSG")

            'If Message Box settings are passed from business layer then don't set the button it self in UI. Actually this is impelented to binfd
            'continue button only during create new child page. In other situations this will not be used by BS/DAL.
            'Note: - In VB.Net we can not forceful close the browser window
            If xRtNode.SelectNodes("MSGBOXSET").Count > 0 Then
                ' When the business layer supplies its own settings, those take priority over the
                ' Action rules below.
                FnMsgBoxSettings(xDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    ' These actions always get a single OK button, with OK as both the default
                    ' focus and the default event.
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        'While doing pagebound and paymate - Other buttoons should not function so show this message
                        'R : Reopened Cheque Return Status
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        'Match case should show yesno
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) = True Then
                            ' This rewrites the StrRtnErrMsg field itself, so the script and the
                            ' ViewState copy below hold the message with resource text P038
                            ' appended.
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                    ' CN asks a yes/no question, with child text from P039, only when the page has
                    ' child pages.
                    Case "CN"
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

            ' An E action whose MSGVALUE is empty shows no box and reloads data through
            ' FnRetriveFromDs instead.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                ' Each value is JavaScript-encoded before it is placed inside the single-quoted
                ' arguments of FnDispMsg.
                StrScript = "<SCRIPT language='javascript'>FnDispMsg('" + Global.System.Web.HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) + "','','','" + Global.System.Web.HttpUtility.JavaScriptStringEncode(StrBtnType) + "', 'Alert',true,'" + Global.System.Web.HttpUtility.JavaScriptStringEncode(StrDefFocus) + "','" + Global.System.Web.HttpUtility.JavaScriptStringEncode(StrDefEvent) + "','" + Global.System.Web.HttpUtility.JavaScriptStringEncode(StrChildMsg) + "');"

                ' The screen type comes from ViewState if it is set. Otherwise it is Y when the
                ' page has child pages and N when it does not. The same choice is written to
                ' HdnScrType and passed to FnAfterTBaction.
                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then
                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = ViewState("ScrType")
                    ElseIf blnHasChildPage = True Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrScript += "FnAfterTBaction('" + Trim(StrScrType) + "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
                    ' When there are validation messages, the toolbar state goes back to the
                    ' action saved in PreTBAction, and the toolbar is rebuilt for the same screen
                    ' type.
                    ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = ViewState("ScrType")
                    ElseIf blnHasChildPage = True Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrScript += "objTB.Build('" + Trim(StrScrType) + "');objTB.fnChangeTBBtn('" + Trim(StrScrType) + "');"
                End If


                StrScript += "</SCRIPT>"
                ' The key ErrorMsg means that only the first script registered under it is emitted
                ' during a request.
                RegisterStartupScript("ErrorMsg", StrScript)
                ' The message, including any text appended above, is kept in ViewState for the
                ' next postback.
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Replaces the inner XML of the first TagName element with the current MSGVALUE text followed
    ''' by value, and returns the whole document as a string. Its one caller passes MSGVALUE, so the
    ''' effect is an append. Because InnerXml is assigned, value is parsed as markup. If no element
    ''' has that name, Item(0) is Nothing and the assignment fails.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XDoc As New System.Xml.XmlDocument
            XDoc.LoadXml(XMLStr)
            Dim eleMsgXML As System.Xml.XmlElement
            eleMsgXML = XDoc.GetElementsByTagName(TagName).Item(0)
            eleMsgXML.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return CStr(XDoc.InnerXml)
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Returns the inner XML of the first element named TagName at any depth, or "" when there is
    ''' none.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XDoc As New System.Xml.XmlDocument
            XDoc.LoadXml(Str)
            Dim RtnXMlNode As System.Xml.XmlNodeList
            RtnXMlNode = XDoc.GetElementsByTagName(TagName)
            If RtnXMlNode.Count > 0 Then
                Return RtnXMlNode.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the field at a 1-based position in a pipe-separated string. For "M1|S2|P|R",
    ''' position 2 gives "S2", and position 5 gives "" because the array has only four items.
    ''' Position 0 would index -1, so callers pass 1 or more.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrArrVal(4) As String
            ' Split replaces the array declared above, so the result always has as many items as
            ' the string has fields.
            StrArrVal = Split(Value, "|")
            If StrArrVal.Length >= ForMenuOrScreenOrPathOrRights Then
                Return StrArrVal(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Passes the session UNQID, the menu id and the key fields to
    ''' objUIFunctions.FnGetUnAuthorizedId and returns its array. The array declared above is
    ''' replaced by that result.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim LastUnauthRecDtlsforScreen(2) As String
            Dim Unqid As String = CStr(Session("UNQID"))
            LastUnauthRecDtlsforScreen = objUIFunctions.FnGetUnAuthorizedId(Unqid, MenuId, KeyFields)
            Return LastUnauthRecDtlsforScreen

        Catch
            Throw
        End Try
    End Function


End Class
