' Supplies the helpers behind a view page: toolbar actions for draft, history and unauthorised
' records, the "get it" quick-navigation box, reads and writes of the entity collection array,
' message-box scripts built from an ERRMSG XML string, and handling of the page's hidden screen
' context. That context lives in HdnPageQryStrVal as four pipe-separated slots: menu id, screen
' id, menu path and access rights. FnInitScrSessions fills it, FnRetPageHdnVal reads one slot, and
' the toolbar and navigation code rebuild redirect URLs from those slots. Toolbar actions switch
' the "evOprtnTag" entry in ColnEntVar before they store state or redirect.
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Web.UI.HtmlControls
Imports TTFunctions
Imports WELNONOFRW.FRW.TTAuditTrail

Partial Public Class UL_Cus_OthBnkAcct_View
    Inherits System.Web.UI.Page

#Region "Top Tool Bar Button Actions"


    ''' <summary>
    ''' Runs the Get Draft (G), History (H) or Get Unauthorised (U) toolbar action named by ToolTxt;
    ''' any other value does nothing. When called from the message path (blnFrmShowMsg True), no
    ''' audit row is written. In view mode ("V"), it records the action under the screen id in
    ''' session, saves the collection and dataset fields, and redirects to the add page, carrying
    ''' the four context slots and CHILD=YES for child pages. In any other mode, it runs the
    ''' matching action on this page.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrMnuId, StrACR, StrScrId, StrMPT As String
            ' Slots are 1-based: 1 is menu, 2 is screen, 3 is path, 4 is rights. A missing slot
            ' yields "", so the URL then carries an empty parameter.
            StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            If ToolTxt.Value.Trim() = "G" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' The add page can read "<screen>CALLED" to learn which action sent it.
                    ' HttpSessionState.Add replaces an existing key, so repeated clicks leave only
                    ' the latest letter.
                    Session.Add(StrScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    ' Storage and session must be written before the redirect so the next page
                    ' sees the updated "G" tag.
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        ' Passing False as endResponse lets the request finish normally instead of
                        ' aborting the thread, so code after the redirect still runs.
                        Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT, False)
                    End If
                Else
                    ' Outside view mode the tag is set first, so ProcGetDraftAction and the
                    ' storage calls see "G".
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim() = "H" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim() = "U" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT, False)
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

#Region "Get It"

    ''' <summary>
    ''' Looks up the screen typed in txtGetIt, upper-cased, for the current screen, user and job
    ''' role. A Nothing result puts focus back in the box and stops. Otherwise, it opens the target
    ''' screen in a new window or redirects to it.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim GetItVal As String
            Dim MnuDet As Collection
            GetItVal = Request.Form("txtGetIt").ToUpper()
            MnuDet = New Collection
            MnuDet = objUIFunctions.FnGetItCommon(GetItVal, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(MnuDet) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"
            ' HasValues is compared with -1, the integer value of True in VB.
            If MnuDet("HasValues") = -1 Then
                ' The hidden context is overwritten with the target's menu, screen, path and
                ' rights while navigating and restored below. This page's own context is therefore
                ' unchanged once the method ends.
                Dim strOldPageQryStrVal As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = MnuDet("MnuId") + "|"
                HdnPageQryStrVal.Value += MnuDet("ScreenId") + "|"
                HdnPageQryStrVal.Value += MnuDet("MenuPath") + "|"
                HdnPageQryStrVal.Value += MnuDet("AccessRights")
                ' Builds "<target screen>CALLED" as acronym, type, mode and key fields joined by
                ' StrSeperator, and stores the mode separately as the parent toolbar action.
                Session.Item(MnuDet("ScreenId") & "CALLED") = MnuDet("ScrAcronym") + StrSeperator

                Session.Item(MnuDet("ScreenId") & "CALLED") += MnuDet("ScrType") + StrSeperator
                Session.Item(MnuDet("ScreenId") & "CALLED") += MnuDet("Mode") + StrSeperator
                Session.Item(MnuDet("ScreenId") & "CALLED") += MnuDet("KeyFields")
                Session.Item(MnuDet("ScreenId") & "PrntTlBarAXN") = MnuDet("Mode")
                ' With SplitLength above 1, screen types "EV" and "N" open PageType through a
                ' startup script, and only "EV" also sets evScrType. Every other case redirects.
                If MnuDet("SplitLength") > 1 Then
                    If UCase(MnuDet("ScrType")) = "EV" Then
                        Session("evScrType") = "EV"
                        RegisterStartupScript("OpenNewWindow", MnuDet("PageType"))
                    ElseIf UCase(MnuDet("ScrType")) = "N" Then
                        RegisterStartupScript("OpenNewWindow", MnuDet("PageType"))
                    Else
                        Response.Redirect(MnuDet("PageType"), False)
                    End If
                Else
                    Response.Redirect(MnuDet("PageType"), False)
                End If
                ' Redirect was called with endResponse False, so this line still runs after both
                ' the script and redirect branches.
                HdnPageQryStrVal.Value = strOldPageQryStrVal
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Changing Collection Form Values"

    ''' <summary>
    ''' Items in a VB Collection cannot be reassigned by key, so INNERTEXT is removed and re-added.
    ''' Every entry whose NAME matches is updated, not just the first. With Append, the new text is
    ''' concatenated after the old, so "AB" with "C" gives "ABC".
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim TempValue
            ' UBound is taken directly, so ColnEntVar must already be set when this is called.
            For i As Integer = 0 To UBound(ColnEntVar)
                If ColnEntVar(i)("NAME") = ItemName Then
                    TempValue = ColnEntVar(i)("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(i).Add(TempValue + ItemValue, "INNERTEXT",,)
                    Else
                        ColnEntVar(i).Add(ItemValue, "INNERTEXT",,)
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the INNERTEXT of the first entry whose NAME matches. It returns "" when no entry
    ''' matches or when ColnEntVar is Nothing.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                For i As Integer = 0 To UBound(ColnEntVar)
                    If ColnEntVar(i)("NAME") = ItemName Then
                        Return ColnEntVar(i)("INNERTEXT")
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

#End Region


#Region "Message Processing"

    ''' <summary>
    ''' Returns True when the ERRMSG root has at least one child element named MsgType, whatever its
    ''' case. It returns False (the Boolean default) when none is found. If the root element is not
    ''' ERRMSG, ERRMSG is Nothing and the exception is rethrown.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim XDoc As System.Xml.XmlDocument
        Dim ERRMSG As XmlNode
        Dim MsgCount As Integer
        Try
            XDoc = New XmlDocument()
            ' With the resolver cleared, LoadXml does not fetch external DTDs or entities. The
            ' same setting appears in every parser in this class.
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            ERRMSG = XDoc.SelectSingleNode("ERRMSG")
            ' translate upper-cases each child's name and MsgType is upper-cased too, so
            ' "brexceptions" and "BRExceptions" both match.
            MsgCount = ERRMSG.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If MsgCount > 0 Then Return True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies BTNTYPE, DEFFOCUS and DEFEVENT from ERRMSG/MSGBOXSET into the ByRef arguments. If any
    ''' of these elements is missing, the call fails and the exception is rethrown.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As System.Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XMsg As XmlElement
            XMsg = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = XMsg.Item("BTNTYPE").InnerText
            StrDefFocus = XMsg.Item("DEFFOCUS").InnerText
            StrDefEvent = XMsg.Item("DEFEVENT").InnerText
            XMsg = Nothing
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Turns StrRtnErrMsg into a client-side FnDispMsg call. Button settings come from MSGBOXSET
    ''' when present; otherwise they depend on Action. Action codes in neither Case list leave the
    ''' three settings Nothing, and they are concatenated as empty text.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim XDoc As XmlDocument
        Dim ERRMSG As XmlNode
        Dim FnString As String
        Dim StrScrType As String
        Dim StrBtnType, StrDefFocus, StrDefEvent As String
        Dim BlnInfoExists As Boolean


        Try
            XDoc = New XmlDocument()
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            ERRMSG = XDoc.SelectSingleNode("ERRMSG")


            If ERRMSG.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefEvent, StrDefFocus)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "CN", "AP"
                        StrDefEvent = "ok"
                        StrDefFocus = "ok"
                        StrBtnType = "ok"
                    Case "C", "A", "E"
                        ' The BRExceptions check ignores case.
                        BlnInfoExists = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If BlnInfoExists Then
                            ' A BRExceptions message during C, A or E is turned into a question:
                            ' the prompt is appended to MSGVALUE, the buttons become yes/no, and
                            ' focus defaults to "no".
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", " Do You Want to Continue? ")
                            StrBtnType = "yesno"
                            StrDefEvent = "yes"
                            StrDefFocus = "no"
                        Else
                            StrDefEvent = "ok"
                            StrDefFocus = "ok"
                            StrBtnType = "ok"
                        End If
                End Select
            End If


            ' An edit action with no message text shows no dialog and reloads the data through
            ' FnRetriveFromDs instead.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                ' JavaScriptStringEncode escapes quotes and line breaks, so the XML can sit inside
                ' the single-quoted script argument.
                FnString = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefEvent & "','" & StrDefFocus & "');"
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    ' Screen type is taken from ViewState first, then "Y" when the page has child
                    ' pages, else "N". It is also copied to HdnScrType for the client.
                    If Me.ViewState.Item("ScrType") <> Nothing Then
                        StrScrType = Me.ViewState.Item("ScrType")
                    ElseIf blnHasChildPage Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    FnString = FnString & "FnAfterTBaction('" & Trim(StrScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ' On a validation message, ToolTxt is reset to the action stored before this
                    ' one, and the script rebuilds the toolbar for that screen type.
                    ToolTxt.Value = Me.ViewState.Item("PreTBAction")
                    If Me.ViewState.Item("ScrType") <> Nothing Then
                        StrScrType = Me.ViewState.Item("ScrType")
                    ElseIf blnHasChildPage Then
                        StrScrType = "Y"
                    Else
                        StrScrType = "N"
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    FnString = FnString & "objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
                End If
                FnString = FnString & "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", FnString)
                ' The final message, including any appended prompt, is kept in ViewState for the
                ' postback.
                Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If

        Catch
            Throw
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Replaces the inner XML of the first TagName element with MSGVALUE's current content followed
    ''' by value, and returns the whole document. The only caller passes MSGVALUE, so the effect is
    ''' an append. Since value is set as InnerXml, any markup in it becomes child nodes. A missing
    ''' element makes XMlEle Nothing, and the exception is rethrown.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim xdoc As XmlDocument
        Dim XMlEle As XmlElement
        Try
            xdoc = New XmlDocument
            xdoc.XmlResolver = Nothing
            xdoc.LoadXml(XMLStr)
            XMlEle = xdoc.GetElementsByTagName(TagName).Item(0)
            XMlEle.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            FnSetTagValue = xdoc.InnerXml
            XMlEle = Nothing
            xdoc = Nothing
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the inner XML of the first element named TagName anywhere in the document, or ""
    ''' when there is none. Invalid XML throws.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim XmlDoc As XmlDocument
        Dim TmpList As XmlNodeList
        Try
            XmlDoc = New XmlDocument
            XmlDoc.XmlResolver = Nothing
            XmlDoc.LoadXml(Str)
            TmpList = XmlDoc.GetElementsByTagName(TagName)
            If TmpList.Count > 0 Then
                FnGetTagValue = TmpList(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
            XmlDoc = Nothing
            TmpList = Nothing
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits on "|" and returns the 1-based slot. For "10|20|P|RW", index 4 gives "RW" and index 5
    ''' gives "" because the length is 4. An empty Value splits into one empty element, so index 1
    ''' gives "".
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Dim ArrValue(4) As String
        Try
            ArrValue = Split(Value, "|")
            If ArrValue.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = ArrValue(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Passes the session UNQID as the tracking id with the menu id and key fields. It returns the
    ''' array produced by objUIFunctions, which replaces the local three-element array.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Dim UnAuthKeys(2) As String
        Dim TrackId As String
        Try
            TrackId = Session.Item("UNQID")
            UnAuthKeys = objUIFunctions.FnGetUnAuthorizedId(TrackId, MenuId, KeyFields)
            Return UnAuthKeys
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the hidden context one slot at a time: a non-empty query string value wins,
    ''' otherwise the previous slot is kept. For example, "10|20|P|RW" with only MID=11 in the query
    ''' becomes "11|20|P|RW".
    ''' </summary>
    Private Function FnInitScrSessions()
        Dim TempValue As String
        Try
            TempValue = HdnPageQryStrVal.Value
            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(TempValue, 1) & "|"
            End If

            If Not Request.QueryString("SCR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(TempValue, 2) & "|"
            End If

            If Not Request.QueryString("MPT") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(TempValue, 3) & "|"
            End If

            If Not Request.QueryString("ACR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(TempValue, 4)
            End If
            ' HdnStrTag is updated only when the rights slot is non-empty, so an empty slot keeps
            ' its earlier value.
            If Not FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) = "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function
#Region " Web Form Designer Generated Code "

#End Region


End Class
