' Supplies the page's toolbar and message helpers: it handles the Get Draft, History and Get
' Unauthorised toolbar modes, jumps to another screen from a typed id, reads and edits the named
' entries held in ColnEntVar, and turns the ERRMSG XML in StrRtnErrMsg into a client-side message
' box script. Screen context comes from the pipe-delimited HdnPageQryStrVal
' (menu|screen|path|rights), read by position through FnRetPageHdnVal. The toolbar routine first
' sets the evOprtnTag entry, then persists the entries and dataset fields before it either
' redirects or runs the matching action on this page. Every method rethrows errors unchanged.
Imports System
Imports System.Math
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Data.SqlClient


Imports OraTTDGlobal.DataAccess
Imports OraTTDGlobal
Imports System.IO.Path
Imports System.IO.Directory
Imports System.IO.File
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTDeveloper

Partial Public Class UL_CDSCRecon
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' The mode comes from ToolTxt, not from Action. For G, H or U, a page in view mode ("V") is
    ''' sent to StrAddPageName carrying the mode in session. In any other mode the matching action
    ''' runs on this page.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim strACRId As String
            Dim strACR As String
            Dim strScrId As String
            Dim strMptId As String
            Dim strMnuId As String


            ' Positions are 1-based: with "M1|S7|P2|RW", strMnuId is "M1", strScrId "S7", strMptId
            ' "P2" and strACR "RW".
            strMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMptId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            If ToolTxt.Value.Trim = "G" Then
                ' The audit row is skipped when the call comes from the message-box flow
                ' (blnFrmShowMsg True), so one user action is not audited twice.
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' The mode letter is stored under the screen id plus "CALLED" so the target
                    ' page can tell which toolbar action opened it.
                    Session.Add(strScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    ' Storage is written after the tag change so the redirected page reads "G"
                    ' rather than "V".
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                    If IsChildPage = True Then
                        ' Passing False to Redirect does not end the response at once. Child pages
                        ' also get CHILD=YES.
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMptId & "&SCRTYP=" & StrScrType, False)
                    End If

                Else
                    ' Outside view mode the draft is loaded in place, and only then are entries
                    ' and dataset fields saved, so they hold the loaded values.
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                ' Same flow as Get Draft, with the History audit label and action.
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMptId & "&SCRTYP=" & StrScrType, False)
                    End If

                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                ' Same flow again for Get Unauthorised; the redirect URL is built exactly as in
                ' the other two branches.
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMptId & "&SCRTYP=" & StrScrType, False)
                    End If

                Else
                    FnChangeColValues("evOprtnTag", "U")
                    ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Resolves the id typed in txtGetIt, case-insensitively through ToUpper, into a target screen
    ''' for the current user and job role. It then either opens that screen in a new window or
    ''' redirects to it.
    ''' </summary>
    Private Function FnGetIt()
        Try
            Dim strId As String
            strId = (Request.Form("txtGetIt")).ToUpper
            Dim ColGetIt As New Collection()

            ColGetIt = objUIFunctions.FnGetItCommon(strId, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))

            ' A Nothing result means nothing opens; the cursor goes back to the input box.
            If IsNothing(ColGetIt) = True Then
                SetFocus("txtGetIt")
                Exit Function
            End If

            Session("BtnTriggered") = "btnGetIt"

            ' -1 is the numeric value of True in VB, so this tests a truthy HasValues flag.
            If ColGetIt("HasValues") = -1 Then
                Dim StrQry As String
                ' The current context is saved here and restored at the end. The target's values
                ' are only needed while the session keys below are built, and the page keeps its
                ' own menu and screen afterwards.
                StrQry = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = ColGetIt("MnuId") + "|"
                HdnPageQryStrVal.Value += ColGetIt("ScreenId") + "|"
                HdnPageQryStrVal.Value += ColGetIt("MenuPath") + "|"
                HdnPageQryStrVal.Value += ColGetIt("AccessRights")


                ' The target screen receives acronym, type, mode and key fields joined by
                ' StrSeperator, e.g. "ACR" & sep & "EV" & sep & "V" & sep & keys.
                Session.Item(ColGetIt("ScreenId") & "CALLED") = ColGetIt("ScrAcronym") + StrSeperator
                Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("ScrType") + StrSeperator
                Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("Mode") + StrSeperator

                Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("KeyFields")

                Session.Item(ColGetIt("ScreenId") & "PrntTlBarAXN") = ColGetIt("Mode")

                ' For EV and N types PageType is registered as startup script that opens a new
                ' window. Every other case uses PageType as a redirect URL.
                If ColGetIt("SplitLength") > 1 Then
                    Select Case UCase(ColGetIt("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", ColGetIt("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", ColGetIt("PageType"))
                        Case Else
                            Response.Redirect(ColGetIt("PageType"), False)
                    End Select
                Else
                    Response.Redirect(ColGetIt("PageType"), False)
                End If

                HdnPageQryStrVal.Value = StrQry

            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' ColnEntVar is an array of Collections keyed "NAME" and "INNERTEXT". A Collection value
    ''' cannot be replaced in place, so INNERTEXT is removed and added again. Every entry whose NAME
    ''' matches is updated, and none changes when nothing matches. With Append, "AB" plus "C" gives
    ''' "ABC".
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Dim CurrentValue
        Try
            Dim ICnt As Integer

            For ICnt = 0 To UBound(ColnEntVar)
                If ColnEntVar(ICnt).Item("NAME") = ItemName Then
                    CurrentValue = ColnEntVar(ICnt).Item("INNERTEXT")
                    ColnEntVar(ICnt).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(ICnt).Add(CurrentValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(ICnt).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the INNERTEXT of the first entry whose NAME matches. Returns "" when nothing matches
    ''' or ColnEntVar is Nothing.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim ICnt As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                For ICnt = 0 To UBound(ColnEntVar)
                    If ColnEntVar(ICnt).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(ICnt).Item("INNERTEXT")
                        Exit Function
                    End If
                Next
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' True only when the ERRMSG root has at least one child element named MsgType. The name
    ''' match ignores case.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim XRoot As XmlNode

        Dim iCnt As Integer
        Try
            Dim XDoc As XmlDocument
            XDoc = New XmlDocument
            XDoc.LoadXml(StrXML)

            XRoot = XDoc.SelectSingleNode("ERRMSG")

            ' XPath 1.0 has no lower-case function, so translate upper-cases each child's name
            ' before it is compared with UCase(MsgType). A child named Validations therefore
            ' matches "validations".
            iCnt = XRoot.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count

            ' Otherwise the function falls through and returns the Boolean default, False.
            If iCnt > 0 Then
                Return True
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fills the three ByRef arguments from ERRMSG/MSGBOXSET. FnShowMsgPage calls it only after
    ''' checking that MSGBOXSET exists.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim xNode As XmlElement
            ' The XmlNode string indexer returns the first child element with that name.
            xNode = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")

            StrBtnType = xNode("BTNTYPE").InnerText
            StrDefFocus = xNode("DEFFOCUS").InnerText
            StrDefEvent = xNode("DEFEVENT").InnerText

            xNode = Nothing

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Parses StrRtnErrMsg and decides button type, default focus and default event: from MSGBOXSET
    ''' when present, otherwise from the action code. It then registers a startup script that shows
    ''' the message and may rebuild the toolbar.
    ''' </summary>
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim XRoot As XmlNode
            Dim StrJs As String
            Dim StrBtnType As String
            Dim StrDefEvent As String
            Dim StrDefFocus As String
            Dim StrToolBar As String
            Dim StrHelpButton As String

            Dim xDoc As XmlDocument

            xDoc = New XmlDocument

            xDoc.LoadXml(StrRtnErrMsg)
            XRoot = xDoc.SelectSingleNode("ERRMSG")


            If XRoot.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(xDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else

                Select Case Action
                    ' View, navigation and similar actions get a single OK button.
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        ' When business-rule exceptions are present, the P038 resource text is
                        ' appended to MSGVALUE and the user answers yes or no, with focus on yes
                        ' and no as the default event.
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then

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
                        ' With a child page, P039 becomes the help-button text and both focus and
                        ' default event are yes.
                        If blnHasChildPage = True Then
                            StrHelpButton = objTdll.FNReadResource("P039", strlang, "MSG")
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

            ' An E action with an empty MSGVALUE shows no dialog and reloads from the dataset.
            ' Exit Function also skips the ViewState save at the end.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then

                FnRetriveFromDs()
                Exit Function
            Else

                ' The message and help text are JavaScript-string encoded so quotes in them cannot
                ' end the string literals. The other three arguments come from this method or from
                ' MSGBOXSET.
                StrJs = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrHelpButton) & "');"
                ' The screen type is taken from ViewState when set, else "Y" for pages with a
                ' child page, else "N". It is written to HdnScrType and passed to the client
                ' handler.
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then

                    If Not Me.ViewState("ScrType") = Nothing Then
                        StrToolBar = CStr(Me.ViewState("ScrType"))
                    ElseIf blnHasChildPage = True Then

                        StrToolBar = "Y"
                    Else
                        StrToolBar = "N"
                    End If
                    HdnScrType.Value = Trim(StrToolBar)
                    StrJs += "FnAfterTBaction('" & Trim(StrToolBar) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then

                    ' On validation errors the previous toolbar action is restored from ViewState,
                    ' and the toolbar is rebuilt for the same screen type.
                    ToolTxt.Value = CStr(Me.ViewState("PreTBAction"))


                    If Not Me.ViewState("ScrType") = Nothing Then
                        StrToolBar = CStr(Me.ViewState("ScrType"))
                    ElseIf blnHasChildPage = True Then

                        StrToolBar = "Y"
                    Else
                        StrToolBar = "N"
                    End If

                    HdnScrType.Value = Trim(StrToolBar)


                    StrJs += "objTB.Build('" & Trim(StrToolBar) & "');objTB.fnChangeTBBtn('" & Trim(StrToolBar) & "');"
                End If

                StrJs &= "</" & "SCRIPT>"

                RegisterStartupScript("ErrorMsg", StrJs)
            End If
            ' Kept in ViewState so the message survives the postback.
            Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The new inner XML of the first element named TagName is always the current MSGVALUE content
    ''' followed by value, so with TagName "MSGVALUE" this appends: "Rule failed." and " Continue?"
    ''' become "Rule failed. Continue?". Because InnerXml is set, value is parsed as markup. The
    ''' whole updated document is returned.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim XDoc As XmlDocument
        Try
            XDoc = New XmlDocument

            XDoc.LoadXml(XMLStr)
            Dim xNode As XmlElement


            xNode = CType(XDoc.GetElementsByTagName(TagName).Item(0), XmlElement)
            xNode.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value

            Return XDoc.InnerXml
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Searches the whole document for the first element named TagName and returns its inner XML
    ''' with any markup kept. Returns "" when no such element exists.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim XDoc As XmlDocument
        Try
            XDoc = New XmlDocument

            XDoc.LoadXml(Str)
            Dim XNode As XmlNodeList
            XNode = XDoc.GetElementsByTagName(TagName)
            If XNode.Count > 0 Then
                Return XNode.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The position starts at 1. Split replaces the sized array, so a short value gives "": with
    ''' "M1|S7", position 3 finds only two parts.
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrArray(4) As String
            StrArray = Split(Value, "|")
            If StrArray.Length >= ForMenuOrScreenOrPathOrRights Then
                Return StrArray(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Passes the session's UNQID with the menu id and key fields to objUIFunctions and returns its
    ''' result as is.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Dim strUnAuthId(2) As String
        Dim UnqId As String
        Try
            UnqId = Session("UNQID")
            strUnAuthId = objUIFunctions.FnGetUnAuthorizedId(UnqId, MenuId, KeyFields)
            Return strUnAuthId
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
