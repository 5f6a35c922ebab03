Imports System.Web.UI
Imports System.Xml

Partial Public Class UL_PritaLixIssue_Add
    Inherits System.Web.UI.Page


#Region " Function for GHUToolBar action News "

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrMenuId As String   'Last Page Query String
            Dim StrQryStrCurrentPageParams As String    'Current page Query String
            Dim StrAcr As String   'Acronym

            Dim strScrId, strMpath As String  'ScreenId & menupath

            'Split the values in Hidden Variable 
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMpath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            Select Case ToolTxt.Value.Trim
                Case "G" '-----------------GetDraft----
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    '*******************************************************
                    'Checking if called from view page,then redirect to Add
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(CStr(strScrId & "CALLED"), "G")
                        FnChangeColValues("evOprtnTag", "G")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            'If called from Search page
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & strScrId & "&MPT=" & strMpath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & strScrId & "&MPT=" & strMpath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else 'If not called from Browse page
                        FnChangeColValues("evOprtnTag", "G")
                        ProcGetDraftAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                '*******************************************************

                Case "H" '------------GetHistory----------
                    'Change the hidden variable value and open in modify
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    '*******************************************************
                    'Checking if called from view page,then redirect to Add
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(CStr(strScrId & "CALLED"), "H")
                        FnChangeColValues("evOprtnTag", "H")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            'If called from Search page
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & strScrId & "&MPT=" & strMpath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & strScrId & "&MPT=" & strMpath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else 'If not called from Browse page
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                '*******************************************************

                Case "U" '------------GetUnauthorised----------
                    'Change the hidden variable value and open in modify
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    '*******************************************************
                    'Checking if called from view page,then redirect to Add
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(CStr(strScrId & "CALLED"), "U")
                        FnChangeColValues("evOprtnTag", "U")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            'If called from Search page
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & strScrId & "&MPT=" & strMpath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & strScrId & "&MPT=" & strMpath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else 'If not called from Browse page
                        FnChangeColValues("evOprtnTag", "U")
                        ProcGetUnauthorised()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                    '*******************************************************
            End Select
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Get IT function"
    Private Function FnGetIt()
        Try
            Dim StrIdVal As String
            StrIdVal = Request.Form.Item("txtGetIt").ToUpper
            Dim colGetItResults As Collection

            colGetItResults = New Collection
            colGetItResults = objUIFunctions.FnGetItCommon(StrIdVal, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), CStr(Session("evUsrId")), CStr(Session("evJobRole")))

            If IsNothing(colGetItResults) Then
                SetFocus("txtGetIt")
                Exit Function
            Else
                Session.Item("BtnTriggered") = "btnGetIt"
                If colGetItResults("HasValues") = -1 Then
                    Dim strHdnValue As String
                    strHdnValue = HdnPageQryStrVal.Value

                    HdnPageQryStrVal.Value = colGetItResults("MnuId") + "|"
                    HdnPageQryStrVal.Value += colGetItResults("ScreenId") + "|"
                    HdnPageQryStrVal.Value += colGetItResults("MenuPath") + "|"
                    HdnPageQryStrVal.Value += colGetItResults("AccessRights")

                    Session.Item(colGetItResults("ScreenId") & "CALLED") = colGetItResults("ScrAcronym") + StrSeperator
                    Session.Item(colGetItResults("ScreenId") & "CALLED") += colGetItResults("ScrType") + StrSeperator
                    Session.Item(colGetItResults("ScreenId") & "CALLED") += colGetItResults("Mode") + StrSeperator
                    Session.Item(colGetItResults("ScreenId") & "CALLED") += colGetItResults("KeyFields")
                    Session.Item(colGetItResults("ScreenId") & "PrntTlBarAXN") = colGetItResults("Mode")
                    If colGetItResults("SplitLength") > 1 Then
                        Select Case UCase(colGetItResults("ScrType"))
                            Case "EV"    'EV means new window
                                Session.Item("evScrType") = "EV"
                                RegisterStartupScript("OpenNewWindow", colGetItResults("PageType"))
                            Case "N" 'N means New window
                                RegisterStartupScript("OpenNewWindow", colGetItResults("PageType"))
                            Case Else
                                Response.Redirect(colGetItResults("PageType"), False)
                        End Select
                    Else
                        Response.Redirect(colGetItResults("PageType"), False)
                    End If
                    HdnPageQryStrVal.Value = strHdnValue
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Change the value based on names in ent storage "

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False) As Object
        Try
            Dim aryIndex As Integer
            Dim tmpStr As Object
            For aryIndex = 0 To UBound(ColnEntVar)
                If ColnEntVar(aryIndex).Item("NAME") = ItemName Then

                    tmpStr = ColnEntVar(aryIndex).Item("INNERTEXT")
                    ColnEntVar(aryIndex).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(aryIndex).Add(tmpStr + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(aryIndex).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " Return the value based on names in ent storage "

    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim aryIndex As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                For aryIndex = 0 To UBound(ColnEntVar)
                    If ColnEntVar(aryIndex).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(aryIndex).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "MESSAGE DISPLAY FUNCTIONS"

    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim xmlDoc As New XmlDocument
            xmlDoc.XmlResolver = Nothing
            xmlDoc.LoadXml(StrXML)
            Dim objNode As XmlNode
            Dim MsgCnt As Integer
            objNode = xmlDoc.SelectSingleNode("ERRMSG")
            MsgCnt = objNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If MsgCnt > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim objMsgBoxSet As XmlElement
            objMsgBoxSet = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = objMsgBoxSet("BTNTYPE").InnerText
            StrDefFocus = objMsgBoxSet("DEFFOCUS").InnerText
            StrDefEvent = objMsgBoxSet("DEFEVENT").InnerText
            objMsgBoxSet = Nothing
        Catch
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim objXmlNode As XmlNode
            Dim StrScript As String
            Dim StrScrType As String

            Dim StrBtnType As String
            Dim StrDefFocus As String
            Dim StrDefEvent As String
            Dim StrChildMsg As String

            Dim xmlDoc As New XmlDocument
            xmlDoc.XmlResolver = Nothing
            xmlDoc.LoadXml(StrRtnErrMsg)
            objXmlNode = xmlDoc.SelectSingleNode("ERRMSG")

            If objXmlNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(xmlDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        'Handled exce err msgs.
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

                    Case "CN"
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

            'If EditErrMsgNF.ToString = True Then This error occurr then is resolved down
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
                Exit Function
            Else
                StrScript = "<SCRIPT language='javascript'>FnDispMsg('" + HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) + "','','','" + StrBtnType + "', 'Alert',true,'" + StrDefFocus + "','" + StrDefEvent + "','" + HttpUtility.JavaScriptStringEncode(StrChildMsg) + "');"

                'v2.2 Change #11 Starts

                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = CStr(ViewState("ScrType"))
                    Else
                        If blnHasChildPage = True Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrScript += "FnAfterTBaction('" + Trim(StrScrType) + "');"

                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = CStr(ViewState("ScrType"))
                    Else
                        If blnHasChildPage = True Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrScript += "objTB.Build('" + Trim(StrScrType) + "');objTB.fnChangeTBBtn('" + Trim(StrScrType) + "');"
                End If
                'v2.2 Change #11 Ends
                StrScript += "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrScript)

            End If

            ViewState("StrRtnErrMsg") = StrRtnErrMsg
        Catch
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try

            Dim XmlDoc As New XmlDocument
            XmlDoc.XmlResolver = Nothing
            XmlDoc.LoadXml(XMLStr)
            Dim oElement As XmlElement
            oElement = CType(XmlDoc.GetElementsByTagName(TagName).Item(0), XmlElement)
            oElement.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return XmlDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XmlDoc As New XmlDocument
            Dim ns As XmlNodeList
            XmlDoc.XmlResolver = Nothing
            XmlDoc.LoadXml(Str)
            ns = XmlDoc.GetElementsByTagName(TagName)
            If ns.Count > 0 Then
                Return ns(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim ArrPageHdnValue(4) As String
            ArrPageHdnValue = Split(Value, "|")
            If ArrPageHdnValue.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = ArrPageHdnValue(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region " Get Unauthorized Id to get the data from the db "

    'v2.1 Change #12 Starts

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrUnAuthFldsval(2) As String
            Dim StrUnqId As String
            StrUnqId = CStr(Session("UNQID"))
            StrUnAuthFldsval = objUIFunctions.FnGetUnAuthorizedId(StrUnqId, MenuId, KeyFields)
            Return StrUnAuthFldsval
        Catch
            Throw
        End Try
    End Function

    'v2.1 Change #12 End

#End Region

End Class
