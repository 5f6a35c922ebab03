Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web
Imports System.Xml
Imports WELNONOFRW
Partial Public Class UL_CrDetail_Add
    Inherits System.Web.UI.Page

    ' Stores all the messages to be displayed , like ERRMSG>PROCESS , VALIDATIONS
    'array to store data of Each Entity

    'indicates wether screen is callled from  a child screen


    Private Function FnGHUToolBarAction(ByVal Action As String, _
                                        Optional ByVal blnFrmShowMsg As Boolean = False) As Object
        Try
            Dim StrAcr, StrScrId As String
            Dim StrMnuPath, StrMnuId As String
            StrMnuId = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2)
            StrMnuPath = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 4)
            ' Only "G", "H" and "U" are handled. Any other toolbar value leaves the method without
            ' doing anything.
            If ToolTxt.Value.Trim = "G" Then
                ' When blnFrmShowMsg is True, no audit row is written for this action.
                If blnFrmShowMsg = False Then 'to record the audit trail for Get Draft button click
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                'save the current mode in session so that we can use this value in the screen which is called to the base .We can call the base screen from multple instacnes of the current screen
                'eg: if there are two instances of the screen called the base screen from both the instaces then we cant retrive teh correct screenid and mode of the current screen
                'hence we use the method of saving the current value of the mode in session and get back the values form the sessions in the base screen to retrive the screenid and mode
                'as these are same for both instances of the screen
                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' The key is the screen id from the hidden field, so two open instances of the
                    ' same screen share this entry.
                    Session.Add(StrScrId & "CALLED", "G")
                    ' The mode is changed before storing the entity data so that the stored copy
                    ' carries the new mode.
                    Call FnChangeColValues("evOprtnTag", "G")
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                    If IsChildPage = True Then 'for child screen u need to pass 'Child = yes' in the query string
                        ' CHILD=YES tells the reopened page that it is a child screen. False keeps
                        ' the current request running instead of aborting it.
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                    End If


                Else
                    Call FnChangeColValues("evOprtnTag", "G", False)
                    Call ProcGetDraftAction()
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If blnFrmShowMsg = False Then 'to record the audit trail for History button click
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    'save the current mode in session so that we can use this value in the screen which is called to the base .We can call the base screen from multple instacnes of the current screen
                    'eg: if there are two instances of the screen called the base screen from both the instaces then we cant retrive teh correct screenid and mode of the current screen
                    'hence we use the method of saving the current value of the mode in session and get back the values form the sessions in the base screen to retrive the screenid and mode
                    'as these are same for both instances of the screen
                    Session.Add(StrScrId & "CALLED", "H")
                    Call FnChangeColValues("evOprtnTag", "H")
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                    If IsChildPage = True Then 'for child screen u need to pass 'Child = yes' in the query string
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    Call FnChangeColValues("evOprtnTag", "H", False)
                    Call ProcGetHistoryAction()
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If blnFrmShowMsg = False Then 'to record the audit trail for Get Unauthorised button click
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    'save the current mode in session so that we can use this value in the screen which is called to the base .We cann the base screen from multple instacnes of the current screen
                    'eg: if there are two instances of the screen called the base screen from both the instaces then we cant retrive teh correct screenid and mode of the current screen
                    'hence we use the method of saving the current value of the mode in session and get back the values form the sessions in the base screen to retrive the screenid and mode
                    'as these are same for both instances of the screen
                    Session.Add(StrScrId & "CALLED", "U")
                    Call FnChangeColValues("evOprtnTag", "U")
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                    If IsChildPage = True Then 'for child screen u need to pass 'Child = yes' in the query string
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    Call FnChangeColValues("evOprtnTag", "U", False)
                    Call ProcGetUnauthorised()
                    Call AsgnEntColintoStorage()
                    Call AsgnDsfldsintoSession()
                End If
            End If
        Catch
            Throw
        End Try
    End Function


    Private Function FnGetIt() As Object
        Try

            Dim StrVal As String
            Dim Coll As Collection
            Dim StrOldPageQryStrVal As String
            StrVal = Request.Form("txtGetIt").ToUpper
            Coll = New Collection
            Coll = objUIFunctions.FnGetItCommon(StrVal, FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            ' Nothing means the entry did not resolve to a screen. Focus goes back to the box and
            ' nothing else changes.
            If IsNothing(Coll) Then
                Call SetFocus("txtGetIt")
                Exit Function
            Else
                Session("BtnTriggered") = "btnGetIt"
                ' -1 is the value VB gives True when it is stored as a number.
                If Coll.Item("HasValues") = -1 Then

                    StrOldPageQryStrVal = Me.HdnPageQryStrVal.Value
                    ' The target screen's values briefly replace this page's values, in the same
                    ' order FnRetPageHdnVal reads them.
                    Me.HdnPageQryStrVal.Value = Coll.Item("MnuId") + "|"
                    Me.HdnPageQryStrVal.Value += Coll.Item("ScreenId") + "|"
                    Me.HdnPageQryStrVal.Value += Coll.Item("MenuPath") + "|"
                    Me.HdnPageQryStrVal.Value += Coll.Item("AccessRights")

                    '---FOR OPENING SCREEN DIRECTLY FROM GETIT---------------
                    Session.Item(Coll.Item("ScreenId") & "CALLED") = Coll.Item("ScrAcronym") + StrSeperator
                    Session.Item(Coll.Item("ScreenId") & "CALLED") += Coll.Item("ScrType") + StrSeperator
                    Session.Item(Coll.Item("ScreenId") & "CALLED") += Coll.Item("Mode") + StrSeperator
                    Session.Item(Coll.Item("ScreenId") & "CALLED") += Coll.Item("KeyFields")
                    '--------------------------------------------

                    Session.Item(Coll.Item("ScreenId") & "PrntTlBarAXN") = Coll.Item("Mode")
                    ' For EV and N screen types, PageType is registered as a startup script. For
                    ' any other type, or when SplitLength is not above 1, it is used as a redirect
                    ' URL.
                    If Coll.Item("SplitLength") > 1 Then
                        Select Case UCase(Coll.Item("ScrType"))
                            Case "EV"
                                Session("evScrType") = "EV"
                                RegisterStartupScript("OpenNewWindow", Coll.Item("PageType"))
                            Case "N"
                                RegisterStartupScript("OpenNewWindow", Coll.Item("PageType"))
                            Case Else
                                Response.Redirect(Coll.Item("PageType"), False)

                        End Select
                    Else
                        Response.Redirect(Coll.Item("PageType"), False)
                    End If
                    ' Restores this page's own menu and screen values after the hand-off.
                    ' Redirect(..., False) does not end the request, so the page still renders and
                    ' posts back with this field.
                    Me.HdnPageQryStrVal.Value = StrOldPageQryStrVal
                End If
            End If

        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Updates every entry whose NAME matches, not just the first. Collection values cannot be
    ''' replaced, so INNERTEXT is removed and added back under the same key. With Append, "AB" plus
    ''' "C" gives "ABC". ColnEntVar must already be filled.
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False) As Object
        Try
            Dim i, upperBond As Integer

            Dim ColVal As Object
            upperBond = UBound(ColnEntVar)
            For i = 0 To upperBond
                If ColnEntVar(i).Item("NAME") = ItemName Then

                    ColVal = ColnEntVar(i).Item("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(i).Add(ColVal + ItemValue, "INNERTEXT")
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
    ''' Returns the first matching INNERTEXT. Returns "" when ColnEntVar is Nothing or no NAME
    ''' matches, so a check against "V" then fails.
    ''' </summary>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim i As Integer
            Dim upperBound As Integer
            Dim ColVal As String
            ColVal = ""
            If Not IsNothing(ColnEntVar) Then
                upperBound = UBound(ColnEntVar)
                For i = 0 To upperBound
                    If ColnEntVar(i).Item("NAME") = ItemName Then
                        ColVal = ColnEntVar(i).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
            Return ColVal
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The type is matched regardless of case. The
    ''' root must be ERRMSG. Only direct children of the root are counted, and the result is False
    ''' when none match.
    ''' </summary>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean

        Dim Xdoc As XmlDocument
        Dim ErrNode As XmlNode
        Dim i As Integer

        Try
            Xdoc = New XmlDocument
            Xdoc.LoadXml(StrXML)
            ErrNode = Xdoc.SelectSingleNode("ERRMSG")
            i = ErrNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If i > 0 Then Return True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' MSGBOXSET must contain BTNTYPE, DEFFOCUS and DEFEVENT. The three values are returned through
    ''' the ByRef arguments.
    ''' </summary>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef Strdeffocus As String, ByRef StrDefEvent As String)
        Try
            Dim MsgOptNode As XmlElement
            MsgOptNode = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = MsgOptNode.Item("BTNTYPE").InnerText
            Strdeffocus = MsgOptNode.Item("DEFFOCUS").InnerText
            StrDefEvent = MsgOptNode.Item("DEFEVENT").InnerText
            MsgOptNode = Nothing
        Catch
            Throw
        End Try
    End Function
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False) As Object
        Try
            Dim StrScript As String, StrScrtyp As String
            Dim StrBtnType As String
            Dim ActionName As String
            Dim StrDeffocuts As String, strDefEvent As String
            Dim xMLErrNode As XmlNode
            Dim Xdoc As XmlDocument
            Dim blnReload2Modes As Boolean, blnHasBrTransRule As Boolean
            Xdoc = New XmlDocument
            Xdoc.LoadXml(StrRtnErrMsg)
            xMLErrNode = Xdoc.SelectSingleNode("ERRMSG")
            Dim StrChildMsg As String
            ' A MSGBOXSET block in the result overrides the defaults chosen by action below.
            ' Actions not listed here leave the button settings unassigned.
            If xMLErrNode.SelectNodes("MSGBOXSET").Count > 0 Then
                Call FnMsgBoxSettings(Xdoc, StrBtnType, StrDeffocuts, strDefEvent)
            Else
                ActionName = Action
                If ActionName = "F" OrElse ActionName = "V" OrElse ActionName = "D" OrElse ActionName = "N" OrElse ActionName = "M" OrElse ActionName = "R" OrElse ActionName = "H" OrElse ActionName = "G" OrElse ActionName = "U" OrElse ActionName = "PB" OrElse ActionName = "Z" OrElse ActionName = "AP" OrElse ActionName = "P" Then
                    StrBtnType = "ok"
                    StrDeffocuts = "ok"
                    strDefEvent = "ok"
                ElseIf ActionName = "C" OrElse ActionName = "A" OrElse ActionName = "E" Then
                    ' For Copy/Add/Edit, a BRExceptions node turns the pop-up into a yes/no
                    ' prompt. The P038 resource text is appended to MSGVALUE.
                    blnHasBrTransRule = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                    If blnHasBrTransRule = True Then
                        StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                        StrBtnType = "yesno"
                        StrDeffocuts = "yes"
                        strDefEvent = "no"
                    Else
                        StrBtnType = "ok"
                        StrDeffocuts = "ok"
                        strDefEvent = "ok"
                    End If

                ElseIf ActionName = "CN" Then
                    ' The P039 text is passed only as the last FnDispMsg argument, not added to
                    ' the XML.
                    If blnHasChildPage = True Then
                        StrChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                        StrBtnType = "yesno"
                        StrDeffocuts = "yes"
                        strDefEvent = "yes"
                    Else
                        StrBtnType = "ok"
                        StrDeffocuts = "ok"
                        strDefEvent = "ok"
                    End If
                End If
            End If
            ' An Edit result with no MSGVALUE text (including no MSGVALUE tag) shows no pop-up.
            ' The screen reloads from the data set instead.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                Call FnRetriveFromDs()
            Else

                ' Each value is JavaScript-encoded because it sits inside a single-quoted script
                ' literal. This stops a quote or line break in the message from ending the
                ' literal.
                StrScript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & HttpUtility.JavaScriptStringEncode(StrBtnType) & "', 'Alert',true,'" & HttpUtility.JavaScriptStringEncode(StrDeffocuts) & "','" & HttpUtility.JavaScriptStringEncode(strDefEvent) & "','" & HttpUtility.JavaScriptStringEncode(StrChildMsg) & "');"
                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then


                    ' Screen type comes from ViewState when set, otherwise "Y" when the screen has
                    ' a child page, else "N". The same rule is used below.
                    If Me.ViewState("ScrType") <> Nothing Then
                        StrScrtyp = Me.ViewState("ScrType")
                    ElseIf blnHasChildPage = True Then
                        StrScrtyp = "Y"
                    Else
                        StrScrtyp = "N"
                    End If
                    HdnScrType.Value = Trim(StrScrtyp)
                    StrScript = StrScript + "FnAfterTBaction('" & Trim(StrScrtyp) & "');"

                Else
                    If FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
                        ' After a validation failure, the previous toolbar action is put back and
                        ' the toolbar is rebuilt for that state.
                        ToolTxt.Value = Me.ViewState("PreTBAction")
                        If Me.ViewState("ScrType") <> Nothing Then
                            StrScrtyp = Me.ViewState("ScrType")
                        ElseIf blnHasChildPage = True Then
                            StrScrtyp = "Y"
                        Else
                            StrScrtyp = "N"
                        End If
                        HdnScrType.Value = Trim(StrScrtyp)

                        StrScript = StrScript & "objTB.Build('" & Trim(StrScrtyp) & "');" & "objTB.fnChangeTBBtn('" & Trim(StrScrtyp) & "');"

                    End If
                End If
                StrScript += "</SCRIPT>"
                Call RegisterStartupScript("ErrorMsg", StrScript)
                ' Kept in ViewState so the message is still available on the next postback.
                Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Writes the current MSGVALUE text plus value into the first TagName element and returns the
    ''' whole document. For example, "Saved" plus " Check rules" gives "Saved Check rules". Because
    ''' InnerXml is used, value is parsed as markup, not escaped. The call throws if TagName is
    ''' absent.
    ''' </summary>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim xDoc As XmlDocument
            Dim XEle As XmlElement
            xDoc = New XmlDocument
            xDoc.LoadXml(XMLStr)
            XEle = xDoc.GetElementsByTagName(TagName).Item(0)
            XEle.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            FnSetTagValue = xDoc.InnerXml
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Searches the whole document and returns the first match's inner markup, tags included.
    ''' Returns "" when the tag is absent.
    ''' </summary>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim xDoc As XmlDocument
            Dim XElelst As XmlNodeList
            xDoc = New XmlDocument
            xDoc.LoadXml(Str)
            XElelst = xDoc.GetElementsByTagName(TagName)
            If XElelst.Count > 0 Then
                Return XElelst.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' HdnPageQryStrVal holds "menu|screen|path|rights", so the position is 1-based: 1 = menu id, 2
    ''' = screen id, 3 = menu path, 4 = access rights. For "M1|S7|P|R", position 3 gives "P". If the
    ''' value has fewer parts than the position asked for, the result is "".
    ''' </summary>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrTemp(4) As String
            strTemp = Split(Value, "|")
            If strTemp.Length >= ForMenuOrScreenOrPathOrRights Then
                Return strTemp(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' UNQID comes from the session, so the lookup is tied to the current user session.
    ''' </summary>
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String) As Object
        Try
            Dim StrUnAuthVari(2) As String
            Dim StrUnQId As String
            StrUnQId = Session("UNQID")
            StrUnAuthVari = objUIFunctions.FnGetUnAuthorizedId(StrUnQId, MenuId, KeyFields)
            Return StrUnAuthVari
        Catch
            Throw
        End Try
    End Function

End Class
