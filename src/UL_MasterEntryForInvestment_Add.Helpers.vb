' Code-behind helpers for a toolbar-driven entry page. They handle the Get Draft, History and Get
' Unauthorised toolbar actions, jump to another screen from the Get It box, and read and write
' named values in the ColnEntVar array. They also turn the ERRMSG XML held in StrRtnErrMsg into a
' client-side message box script. The hidden field HdnPageQryStrVal carries
' "menu|screen|path|rights", and most methods read it through FnRetPageHdnVal. Toolbar actions
' must set evOprtnTag with FnChangeColValues before AsgnEntColintoStorage and
' AsgnDsfldsintoSession run, so that the stored state carries the new tag.
Imports System.Collections.ObjectModel
Imports T281014.Controlname
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports OM = OM.clsCustInfo
Imports WELNONOFRW.FRW


Partial Public Class UL_MasterEntryForInvestment_Add
    Inherits System.Web.UI.Page
    'Transfer the control to Add Page In Amend Mode
    ''' <summary>
    ''' Handles the Get Draft (G), History (H) and Get Unauthorised (U) toolbar actions. The branch
    ''' is chosen by ToolTxt, not by the Action argument. The audit row is written only when
    ''' blnFrmShowMsg is False.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try
            ' The four positions of the pipe-delimited hidden field are read here. For example,
            ' "M10|S20|Inv/Add|RW" gives strMnuId "M10" and strScrId "S20", and any missing
            ' position gives "".
            Dim strMnuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strScrPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim strScrAcrnym As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            If ToolTxt.Value.Trim() = "G" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If

                ' When the current tag is "V", the action code is kept under the session key
                ' screen id & "CALLED" and the page redirects to StrAddPageName. Otherwise the
                ' user process runs in place on this page.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' HttpSessionState.Add overwrites an existing item, so a repeated action
                    ' replaces the earlier code.
                    Session.Add(strScrId & "CALLED", "G")
                    ' The tag is changed before the two storage calls, so the saved entity
                    ' collection and dataset fields carry "G" into the redirected page.
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession() 'asgning ds fields to session
                    If IsChildPage Then
                        ' Passing False to Redirect leaves the response running instead of ending
                        ' it. A child page also gets CHILD=YES so the target keeps that state.
                        Response.Redirect(StrAddPageName & "?ACR=" & strScrAcrnym & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strScrPath & "&SCRTYP=" & StrScrType & "&CHILD=" & "YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strScrAcrnym & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strScrPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    ' This is the in-place path. The tag is set first so that ProcGetDraftAction
                    ' sees it, and the updated state is stored after the process has run.
                    FnChangeColValues("evOprtnTag", "G")
                    'Calling User Process
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession() 'asgning ds fields to session
                End If
            ElseIf ToolTxt.Value.Trim() = "H" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                ' Uses the same pattern as the G branch, with "H" as the stored code and tag and
                ' ProcGetHistoryAction as the in-place process.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession() 'asgning ds fields to session
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strScrAcrnym & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strScrPath & "&SCRTYP=" & StrScrType & "&CHILD=" & "YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strScrAcrnym & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strScrPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    'Calling User Process
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession() 'asgning ds fields to session
                End If
            ElseIf ToolTxt.Value.Trim() = "U" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                ' Uses the same pattern again, with "U" as the code and ProcGetUnauthorised as the
                ' process.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession() 'asgning ds fields to session
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strScrAcrnym & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strScrPath & "&SCRTYP=" & StrScrType & "&CHILD=" & "YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strScrAcrnym & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strScrPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U")
                    'Calling User Process
                    ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession() 'asgning ds fields to session
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetIt()
        Try

            Dim strItemValue As String
            Dim clnItemDts As New Collection
            ' The typed item code is uppercased before the lookup, which also receives the current
            ' screen id, user id and job role from the session.
            strItemValue = Request.Form("txtGetIt").ToUpper
            clnItemDts = objUIFunctions.FnGetItCommon(strItemValue, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))


            ' A Nothing result means the lookup found no target, so focus goes back to the input
            ' box and nothing else changes.
            If IsNothing(clnItemDts) Then
                SetFocus("txtGetIt")
            Else
                Session("BtnTriggered") = "btnGetIt"
                ' -1 is the numeric value of VB True, so this runs only when the lookup reports
                ' values.
                If clnItemDts("HasValues") = -1 Then
                    Dim strTemp As String
                    ' The page's own hidden value is saved here and restored after navigation is
                    ' queued, so this page keeps its original menu, screen, path and rights.
                    strTemp = HdnPageQryStrVal.Value
                    ' This builds the same "menu|screen|path|rights" layout that FnRetPageHdnVal
                    ' reads, this time for the target screen.
                    HdnPageQryStrVal.Value = clnItemDts("MnuId") + "|"
                    HdnPageQryStrVal.Value += clnItemDts("ScreenId") + "|"
                    HdnPageQryStrVal.Value += clnItemDts("MenuPath") + "|"
                    HdnPageQryStrVal.Value += clnItemDts("AccessRights")
                    ' The session key target screen id & "CALLED" gets acronym, screen type, mode
                    ' and key fields joined by StrSeperator, and PrntTlBarAXN gets the mode alone.
                    Session.Item(clnItemDts("ScreenId") & "CALLED") = clnItemDts("ScrAcronym") + StrSeperator
                    Session.Item(clnItemDts("ScreenId") & "CALLED") += clnItemDts("ScrType") + StrSeperator
                    Session.Item(clnItemDts("ScreenId") & "CALLED") += clnItemDts("Mode") + StrSeperator
                    Session.Item(clnItemDts("ScreenId") & "CALLED") += clnItemDts("KeyFields")
                    Session.Item(clnItemDts("ScreenId") & "PrntTlBarAXN") = clnItemDts("Mode")

                    ''Implementation of new page Pending scr

                    If clnItemDts("SplitLength") > 1 Then
                        ' When SplitLength is above 1, types EV and N open PageType through a
                        ' startup script, and EV also sets evScrType. Any other type, or a
                        ' SplitLength of 1 or less, redirects the current response.
                        Select Case UCase(clnItemDts("ScrType"))
                            Case "EV"
                                Session("evScrType") = "EV"
                                RegisterStartupScript("OpenNewWindow", clnItemDts("PageType"))
                            Case "N"
                                RegisterStartupScript("OpenNewWindow", clnItemDts("PageType"))
                            Case Else
                                Response.Redirect(clnItemDts("PageType"), False)
                        End Select
                    Else
                        Response.Redirect(clnItemDts("PageType"), False)
                    End If
                    HdnPageQryStrVal.Value = strTemp
                End If
            End If

        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Each ColnEntVar element is a VB Collection keyed "NAME" and "INNERTEXT". A Collection item
    ''' cannot be replaced, so INNERTEXT is removed and added again. There is no Exit For, so every
    ''' entry with a matching NAME is updated. Unlike FnRtnColValue, the array is not checked for
    ''' Nothing, so ColnEntVar must be set first.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim intRows As Integer
            Dim InnerTextString
            For intRows = 0 To UBound(ColnEntVar)
                If ColnEntVar(intRows)("NAME") = ItemName Then
                    InnerTextString = ColnEntVar(intRows)("INNERTEXT")
                    ColnEntVar(intRows).Remove("INNERTEXT")
                    If Append Then
                        ' In append mode, "AB" followed by "C" gives "ABC". Otherwise the old text
                        ' is discarded.
                        ColnEntVar(intRows).Add(InnerTextString + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intRows).Add(ItemValue, "INNERTEXT")
                    End If

                End If
            Next
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The scan returns the INNERTEXT of the first entry whose NAME matches. It returns "" when
    ''' ColnEntVar is Nothing or no name matches.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim intRows As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                For intRows = 0 To UBound(ColnEntVar)
                    If ColnEntVar(intRows)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(intRows)("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    ''Checks for Msg availability in Error Msg
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            ' The input must have ERRMSG as its root element, or the node lookup below returns
            ' Nothing. The function returns False unless a matching child is found.
            Dim XMLDoc As New System.Xml.XmlDocument
            Dim XMLNde As System.Xml.XmlNode
            ' With the resolver set to Nothing, no external DTDs or entities are fetched while
            ' loading.
            XMLDoc.XmlResolver = Nothing
            XMLDoc.LoadXml(StrXML)
            XMLNde = XMLDoc.SelectSingleNode("ERRMSG")
            Dim NdeList As System.Xml.XmlNodeList
            ' translate uppercases each child element name and compares it with the uppercased
            ' MsgType. That makes the match case-insensitive, so "Process" matches both <process>
            ' and <PROCESS>.
            NdeList = XMLNde.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']")
            If NdeList.Count > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnMsgBoxSettings(ByVal XDoc As System.Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XMLNde As System.Xml.XmlElement
            ' ERRMSG/MSGBOXSET must contain BTNTYPE, DEFFOCUS and DEFEVENT. The three values come
            ' back through the ByRef parameters, and the caller invokes this only when MSGBOXSET
            ' is present.
            XMLNde = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = XMLNde.Item("BTNTYPE").InnerText
            StrDefFocus = XMLNde.Item("DEFFOCUS").InnerText
            StrDefEvent = XMLNde.Item("DEFEVENT").InnerText
            XMLNde = Nothing
        Catch
            Throw
        End Try
    End Function
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            'Allways only one Msg is Passed from UI, if Multiple msgs passed From UI, it can consider any One messes Button type
            Dim StrScriptMsg As String
            Dim XMLDoc As New System.Xml.XmlDocument
            Dim XMLNde As System.Xml.XmlNode
            Dim StrBtnType As String
            Dim StrDefFocus As String
            Dim StrDefEvent As String
            Dim StrChildMsg As String
            Dim strCurScrType As String
            Dim strTbActName As String
            XMLDoc.XmlResolver = Nothing
            XMLDoc.LoadXml(StrRtnErrMsg)
            XMLNde = XMLDoc.SelectSingleNode("ERRMSG")

            ' Explicit MSGBOXSET settings in the message take precedence over the defaults chosen
            ' from the action code.
            If XMLNde.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XMLDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        ' For save-type actions with business-rule exceptions, resource text P038
                        ' is appended to MSGVALUE and the box becomes yes/no. Focus starts on yes,
                        ' and the default event is no.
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
                        ' When a child page exists, resource text P039 is passed as a separate
                        ' child message in a yes/no box whose default is yes.
                        If blnHasChildPage Then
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
            ' For action "E" with an empty MSGVALUE, no box is shown and FnRetriveFromDs runs
            ' instead. And does not short-circuit, so the tag is read for every action.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                ' Every value is JavaScript-encoded because it sits inside single-quoted literals
                ' in the generated script.
                StrScriptMsg = "<SCRIPT language='javascript'>FnDispMsg('" & System.Web.HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & System.Web.HttpUtility.JavaScriptStringEncode(StrBtnType) & "', 'Alert',true,'" & System.Web.HttpUtility.JavaScriptStringEncode(StrDefFocus) & "','" & System.Web.HttpUtility.JavaScriptStringEncode(StrDefEvent) & "','" & System.Web.HttpUtility.JavaScriptStringEncode(StrChildMsg) & "');"
                ' The Process check comes first, so when it matches after a toolbar action the
                ' Validations branch is skipped. The screen type comes from ViewState ScrType if
                ' set, otherwise "Y" when a child page exists, otherwise "N".
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    If ViewState("ScrType") <> Nothing Then
                        strCurScrType = ViewState("ScrType")
                    ElseIf blnHasChildPage Then
                        strCurScrType = "Y"
                    Else
                        strCurScrType = "N"
                    End If
                    HdnScrType.Value = Trim(strCurScrType)
                    StrScriptMsg += "FnAfterTBaction('" & Trim(strCurScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ' After a validation message, the previous toolbar action is restored from
                    ' ViewState and the toolbar is rebuilt for the screen type.
                    ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        strCurScrType = ViewState("ScrType")
                    ElseIf blnHasChildPage Then
                        strCurScrType = "Y"
                    Else
                        strCurScrType = "N"
                    End If
                    HdnScrType.Value = Trim(strCurScrType)
                    StrScriptMsg &= "objTB.Build('" & Trim(strCurScrType) & "');"
                    StrScriptMsg &= "objTB.fnChangeTBBtn('" & Trim(strCurScrType) & "');"
                End If
                StrScriptMsg += "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrScriptMsg)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg ''That is Used to DeActivate the Msgs when take an  Auth And Unauth Action
            End If
        Catch
            Throw

        End Try
    End Function
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XMLDoc As New System.Xml.XmlDocument
            XMLDoc.XmlResolver = Nothing
            XMLDoc.LoadXml(XMLStr)
            Dim XEle As System.Xml.XmlElement
            ' MSGVALUE is always read regardless of TagName, so with TagName "MSGVALUE" this
            ' appends. For example, "Err1" plus " Continue?" gives "Err1 Continue?". The value
            ' goes in as XML markup and must be well formed, and the tag must exist.
            XEle = XMLDoc.GetElementsByTagName(TagName).Item(0)
            XEle.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            ' The whole document is returned as a string for the caller to store back.
            FnSetTagValue = XMLDoc.InnerXml
        Catch
            Throw
        End Try
    End Function


    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XMLDoc As New System.Xml.XmlDocument
            XMLDoc.XmlResolver = Nothing
            XMLDoc.LoadXml(Str)
            Dim XMLNdeList As System.Xml.XmlNodeList
            ' The search covers the whole document and returns the markup of the first match
            ' (InnerXml, not plain text), or "" when the tag is absent.
            XMLNdeList = XMLDoc.GetElementsByTagName(TagName)
            If XMLNdeList.Count > 0 Then
                FnGetTagValue = XMLNdeList(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        'value 1:Menu,2:ScreenId,3:ScreenPath,4:AccessRights
        Try
            Dim s(4) As String
            ' Split replaces the pre-sized array, and positions are 1-based. For example, "M|S|P"
            ' asked for position 4 has length 3, which is less than 4, so the result is "".
            ' Position 0 or lower would index below the array.
            s = Split(Value, "|")
            If s.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = s(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim strUnAuthId(2) As String
            Dim UnqId As String = Session("UNQID")
            ' The lookup is handed to objUIFunctions together with the session's UNQID, and the
            ' returned array replaces the pre-sized one.
            strUnAuthId = objUIFunctions.FnGetUnAuthorizedId(UnqId, MenuId, KeyFields)
            Return strUnAuthId
        Catch
            Throw
        End Try
    End Function


End Class
