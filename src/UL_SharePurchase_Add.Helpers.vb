' Toolbar and message helpers for this page: they route the get-draft, history and unauthorised
' toolbar commands, handle the Get It box, and turn the XML message held in StrRtnErrMsg into a
' client-side FnDispMsg script. Page state is shared in three places. The first is the
' pipe-delimited HdnPageQryStrVal field, read by position through FnRetPageHdnVal. The second is
' the ColnEntVar array of NAME/INNERTEXT entries, read by FnRtnColValue and written by
' FnChangeColValues. The third is a set of session keys made of a screen id or page name plus
' CALLED. The message helpers expect an ERRMSG root element.
Imports System.Xml
Imports System.Collections.Generic
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.Rendering
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Microsoft.VisualBasic
Partial Public Class UL_SharePurchase_Add
    Inherits System.Web.UI.Page
    '********* TRIAL CODE START
    '********* TRIAL CODE END
    ' // Get Draft
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False) As Object
        ' Dispatches on the letter in ToolTxt: G gets a draft, H shows history, U gets
        ' unauthorised records, and any other letter does nothing. The audit row is written only
        ' when blnFrmShowMsg is False.
        Try
            Dim StrAcr, StrMnuId, StrPageName, StrMPT As String
            ' Parts are 1-based positions in HdnPageQryStrVal: 1 menu id, 2 screen or page name, 3
            ' menu path, 4 access rights.
            StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrPageName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            If ToolTxt.Value.Trim() = "G" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                ' In view mode (tag V) the action is not run here. The letter is stored under the
                ' page name plus CALLED and the state is saved. StrAddPageName is then reloaded
                ' with the same four query-string parts, with CHILD=YES only for child pages.
                ' Redirect gets False, so the method still returns normally.
                If FnRtnColValue("evOprtnTag") = "V" Then 'Restricting : Get It/ Id should not change when user on Add/Edit why?
                    Session.Add(StrPageName & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrPageName & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrPageName & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    ' Outside view mode the tag is changed before ProcGetDraftAction runs, and
                    ' storage and session are written after it.
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim() = "H" Then
                ' Same flow as the G branch; only the stored letter, the audit text and the
                ' procedure called differ.
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then 'Restricting : Get It / Id should not be change when user on Add /Edit mode why?
                    Session.Add(StrPageName & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrPageName & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrPageName & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim() = "U" Then
                ' Same flow again, for the unauthorised command.
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then 'Restricting : Get It / Id should not be change when user on Add /Edit mode why?
                    Session.Add(StrPageName & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrPageName & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrPageName & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U")
                    ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            End If
        Catch
            ' The bare Throw rethrows with the original stack trace; the handlers in this file add
            ' no recovery.
            Throw
        End Try
    End Function

    ' FUNCTION TO GET ITEM
    Private Function FnGetIt()
        ' The typed value is upper-cased and resolved by objUIFunctions.FnGetItCommon against the
        ' current screen id and the user's id and job role. A Nothing result puts focus back in
        ' the box and ends the method.
        Try
            Dim StrTxtGetItVal As String = Me.Request.Form("txtGetIt").ToUpper
            Dim ScrDtls As New Collection
            ScrDtls = objUIFunctions.FnGetItCommon(StrTxtGetItVal, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(ScrDtls) Then
                SetFocus("txtGetIt")
                Exit Function
            End If

            Session("BtnTriggered") = "btnGetIt"
            ' -1 is the numeric value of True in Visual Basic, so this branch runs only when the
            ' lookup reports values.
            If ScrDtls("HasValues") = -1 Then
                '+++++ to generate access rights on the basis of client code case  +++++
                '--- due to get it there is change in hdnPageQryStr property but due is menu click is this.cleint query string property also change so we are remove it from orignal querystr value

                Dim strOrDefClientQrystr As String = HdnPageQryStrVal.Value
                ' The hidden field temporarily holds the target screen's menu id, screen id, menu
                ' path and access rights, in the same pipe layout that FnRetPageHdnVal reads.
                HdnPageQryStrVal.Value = ScrDtls.Item("MnuId") + "|"
                HdnPageQryStrVal.Value += ScrDtls.Item("ScreenId") + "|"
                HdnPageQryStrVal.Value += ScrDtls.Item("MenuPath") + "|"
                HdnPageQryStrVal.Value += ScrDtls.Item("AccessRights")
                ' The target screen's CALLED entry becomes acronym, screen type, mode and key
                ' fields joined by StrSeperator, while PrntTlBarAXN keeps the mode alone.
                Session.Item(ScrDtls.Item("ScreenId") & "CALLED") = ScrDtls.Item("ScrAcronym") + StrSeperator
                Session.Item(ScrDtls.Item("ScreenId") & "CALLED") += ScrDtls.Item("ScrType") + StrSeperator
                Session.Item(ScrDtls.Item("ScreenId") & "CALLED") += ScrDtls.Item("Mode") + StrSeperator
                Session.Item(ScrDtls.Item("ScreenId") & "CALLED") += ScrDtls.Item("KeyFields")
                Session.Item(ScrDtls.Item("ScreenId") & "PrntTlBarAXN") = ScrDtls.Item("Mode")
                ' When SplitLength is above 1, screen types EV and N open PageType in a new window
                ' through a startup script, and EV also sets evScrType. Any other type, or a
                ' SplitLength of 1 or less, redirects the current page.
                If ScrDtls.Item("SplitLength") > 1 Then
                    Dim UCScrType = UCase(ScrDtls.Item("ScrType"))
                    If UCScrType = "EV" Then
                        Session("evScrType") = "EV"
                        RegisterStartupScript("OpenNewWindow", ScrDtls.Item("PageType")) '--- response.redirect is not working so , we are doing in java script
                    ElseIf UCScrType = "N" Then
                        RegisterStartupScript("OpenNewWindow", ScrDtls.Item("PageType"))
                    Else
                        Response.Redirect(ScrDtls.Item("PageType"), False)
                    End If
                Else
                    Response.Redirect(ScrDtls.Item("PageType"), False)
                End If
                ' Because the redirects pass False, execution reaches this line and the hidden
                ' field gets its original value back.
                HdnPageQryStrVal.Value = strOrDefClientQrystr

                '--- end here
            End If

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Each ColnEntVar entry is keyed by NAME and INNERTEXT, and the value is changed by removing
    ''' and re-adding the INNERTEXT key. Every entry whose NAME matches is updated, not just the
    ''' first. With Append the new text follows the old: "AB" with "C" gives "ABC". If nothing
    ''' matches, the array is left as it was.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim MaxCount As Integer
            Dim MinCount As Integer
            Dim InnerValue As Object
            MaxCount = UBound(ColnEntVar)

            For MinCount = 0 To MaxCount
                If ColnEntVar(MinCount)("NAME") = ItemName Then
                    InnerValue = ColnEntVar(MinCount)("INNERTEXT")
                    ColnEntVar(MinCount).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(MinCount).Add(InnerValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(MinCount).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the INNERTEXT of the first entry whose NAME equals ItemName exactly. It returns ""
    ''' when ColnEntVar is Nothing or no entry matches, so the tag V checks see an empty string
    ''' rather than an error.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim MaxCount As Integer
            Dim MinCount As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                MaxCount = UBound(ColnEntVar)
                For MinCount = 0 To MaxCount
                    If ColnEntVar(MinCount)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(MinCount)("INNERTEXT")
                        Exit Function
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' True when the ERRMSG root has at least one direct child named MsgType; otherwise the default
    ''' False is returned. The match ignores case. A message without an ERRMSG root throws.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim Xdoc As New System.Xml.XmlDocument
        Dim xEl As XmlNode
        Dim iCnt As Integer
        Try
            ' With XmlResolver cleared, the loader does not fetch external DTDs or entities.
            Xdoc.XmlResolver = Nothing
            Xdoc.LoadXml(StrXML)
            xEl = Xdoc.SelectSingleNode("ERRMSG")
            ' XPath 1.0 has no upper-case function, so translate maps a-z to A-Z in each child's
            ' name before comparing it with the upper-cased MsgType; "process" and "Process" both
            ' match.
            iCnt = xEl.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If iCnt > 0 Then Return True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the BTNTYPE, DEFFOCUS and DEFEVENT texts under ERRMSG/MSGBOXSET into the three ByRef
    ''' arguments. All three child elements must be present, because a missing one makes Item return
    ''' Nothing and InnerText throw.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim TmpNode As XmlElement
            TmpNode = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = TmpNode.Item("BTNTYPE").InnerText
            StrDefFocus = TmpNode.Item("DEFFOCUS").InnerText
            StrDefEvent = TmpNode.Item("DEFEVENT").InnerText
            TmpNode = Nothing
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds the startup script registered as ErrorMsg from StrRtnErrMsg. Button type, default
    ''' focus and default event come from MSGBOXSET when it is present; otherwise they are chosen by
    ''' Action.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim xdoc As New XmlDocument()
            Dim xEl As XmlNode
            Dim BtnType, DefFocus, DefEvent As String
            Dim BrExists As Boolean
            Dim XmlStr As String
            Dim ScrType As String

            xdoc.XmlResolver = Nothing
            xdoc.LoadXml(StrRtnErrMsg)
            xEl = xdoc.SelectSingleNode("ERRMSG")
            If xEl.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(xdoc, BtnType, DefFocus, DefEvent)
            Else
                ' An Action not listed here leaves BtnType, DefFocus and DefEvent as Nothing, and
                ' they join the script as empty strings.
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        BtnType = "ok" : DefFocus = "ok" : DefEvent = "ok"
                    Case "C", "A", "E"
                        ' For C, A and E, a BRExceptions element asks for confirmation. The P038
                        ' resource text is appended to MSGVALUE, and the yes/no box focuses yes
                        ' while its default event is no.
                        BrExists = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If BrExists Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            BtnType = "yesno" : DefFocus = "yes" : DefEvent = "no"
                        Else
                            BtnType = "ok" : DefFocus = "ok" : DefEvent = "ok"
                        End If
                    Case "CN"
                        'Copy/Create New Validation part --Start
                        If blnHasChildPage Then
                            ' For CN on a page with child pages, the P039 text is held in XmlStr
                            ' and passed as the last FnDispMsg argument. XmlStr is reused for the
                            ' script afterwards.
                            XmlStr = objTdll.FNReadResource("P039", strlang, "MSG")
                            BtnType = "yesno" : DefFocus = "yes" : DefEvent = "yes" 'Send param "yes" to last yes if any case add more than 1 child page
                        Else
                            BtnType = "ok" : DefFocus = "ok" : DefEvent = "ok"
                        End If
                        'Copy/Create New Validation part --End
                End Select
            End If
            ' An E action whose MSGVALUE is empty shows no box and calls FnRetriveFromDs instead.
            ' BrExists is reused here and below for separate tests.
            BrExists = (Action = "E") And (FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "")
            If BrExists Then
                FnRetriveFromDs()
            Else
                ' Both strings are JavaScript-encoded because they sit inside single-quoted script
                ' literals.
                XmlStr = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & BtnType &
                    "', 'Alert',true,'" & DefFocus & "','" & DefEvent & "','" & HttpUtility.JavaScriptStringEncode(XmlStr) & "');"
                ' After a toolbar action, a Process element adds a call to FnAfterTBaction with
                ' the screen type.
                BrExists = (AfterTbAction) And (FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")))
                If BrExists Then
                    ' The screen type comes from ViewState when it is set. Otherwise it is Y when
                    ' the page has child pages and N when it has none, and HdnScrType receives the
                    ' same value.
                    If Not ViewState("ScrType") = Nothing Then
                        ScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            ScrType = "Y" 'Child screen there
                        Else
                            ScrType = "N" 'No Child screen
                        End If
                    End If
                    HdnScrType.Value = Trim(ScrType)
                    XmlStr += "FnAfterTBaction('" & Trim(ScrType) & "');"
                Else
                    ' If there is no Process element, a Validations element restores ToolTxt to
                    ' the action saved in PreTBAction and rebuilds the toolbar buttons for the
                    ' screen type.
                    BrExists = FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations"))
                    If BrExists Then
                        ToolTxt.Value = ViewState("PreTBAction")
                        If Not ViewState("ScrType") = Nothing Then
                            ScrType = ViewState("ScrType")
                        Else
                            If blnHasChildPage Then
                                ScrType = "Y"
                            Else
                                ScrType = "N"
                            End If
                        End If
                        HdnScrType.Value = Trim(ScrType)
                        XmlStr += "objTB.Build('" & Trim(ScrType) & "');objTB.fnChangeTBBtn('" & Trim(ScrType) & "');" 'Disable or Enable WorkFlow ToolBar Btn
                    End If
                End If

                XmlStr += "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", XmlStr)
                ' The message is kept in ViewState under StrRtnErrMsg, so it is available on later
                ' postbacks.
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Writes into the first element named TagName. The old text is read from the first MSGVALUE
    ''' element, and the caller in FnShowMsgPage passes MSGVALUE, so the value is appended: "Saved."
    ''' with " Continue?" becomes "Saved. Continue?". Because value is set as InnerXml, markup in it
    ''' becomes child nodes, and a document without the element throws.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim xDoc As New XmlDocument
            xDoc.XmlResolver = Nothing
            xDoc.LoadXml(XMLStr)
            Dim Instance_Node As XmlElement
            Instance_Node = xDoc.GetElementsByTagName(TagName).Item(0) 'Getting Input as MSGVALUE Node
            Instance_Node.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return xDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the InnerXml of the first element named TagName at any depth, so nested markup comes
    ''' back as text; it returns "" when there is no such element.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim xDoc As New XmlDocument
            Dim ReqNode As XmlNodeList
            xDoc.XmlResolver = Nothing
            xDoc.LoadXml(Str)
            ReqNode = xDoc.GetElementsByTagName(TagName)
            If ReqNode.Count > 0 Then Return ReqNode(0).InnerXml
            Return ""
        Catch
            Throw
        End Try
    End Function

    '* Start ________________ Single Querystring__________________ *
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        ' The position is 1-based. For "10|S5|Path|RW", asking for 2 gives "S5", and asking for 5
        ' finds only four parts and gives "". The array from Split replaces the declared one, so
        ' any number of parts is accepted.
        Try
            Dim RtnVal(4) As String
            RtnVal = Split(Value, "|")
            If RtnVal.Length >= ForMenuOrScreenOrPathOrRights Then
                Return RtnVal(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        ' Passes the session's UNQID, the menu id and the key fields to
        ' objUIFunctions.FnGetUnAuthorizedId and returns its result unchanged.
        Try
            Dim UnAuthId(2) As String
            Dim UnQId As String = Session("UNQID")
            UnAuthId = objUIFunctions.FnGetUnAuthorizedId(UnQId, MenuId, KeyFields)
            Return UnAuthId
        Catch
            Throw
        End Try
    End Function
End Class
