Imports System.Xml

Partial Public Class UL_InsuranceDet_Add
    Inherits System.Web.UI.Page

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrMenuId As String, StrScrId As String, StrMPath As String, StrAcr As String

            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim = "G" Then 'Get Draft
                If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then 'Get History
                If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then 'Get Unauthorised
                If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPath & "&SCRTYP=" & StrScrType, False)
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

    Private Function FnGetIt()
        Dim StrKey As String, StrOutPut As Collection, StrTemp As String
        Try
            StrKey = Request.Form("txtGetIt").ToUpper
            StrOutPut = New Collection
            StrOutPut = objUIFunctions.FnGetItCommon(StrKey, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(StrOutPut) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"
            If StrOutPut("HasValues") = -1 Then
                'Screen Calling
                StrTemp = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = StrOutPut("MnuId") + "|"
                HdnPageQryStrVal.Value += StrOutPut("ScreenId") + "|"
                HdnPageQryStrVal.Value += StrOutPut("MenuPath") + "|"
                HdnPageQryStrVal.Value += StrOutPut("AccessRights")
                Session.Item(StrOutPut("ScreenId") & "CALLED") = StrOutPut("ScrAcronym") + StrSeperator
                Session.Item(StrOutPut("ScreenId") & "CALLED") = Session.Item(StrOutPut("ScreenId") & "CALLED") + StrOutPut("ScrType") + StrSeperator
                Session.Item(StrOutPut("ScreenId") & "CALLED") = Session.Item(StrOutPut("ScreenId") & "CALLED") + StrOutPut("Mode") + StrSeperator
                Session.Item(StrOutPut("ScreenId") & "CALLED") = Session.Item(StrOutPut("ScreenId") & "CALLED") + StrOutPut("KeyFields")
                Session.Item(StrOutPut("ScreenId") & "PrntTlBarAXN") = StrOutPut("Mode")
                If StrOutPut("SplitLength") > 1 Then
                    If UCase(StrOutPut("ScrType")) = "EV" Then
                        Session("evScrType") = "EV"
                        RegisterStartupScript("OpenNewWindow", StrOutPut("PageType"))
                    ElseIf UCase(StrOutPut("ScrType")) = "N" Then
                        RegisterStartupScript("OpenNewWindow", StrOutPut("PageType"))
                    Else
                        Response.Redirect(StrOutPut("PageType"), False)
                    End If
                Else
                    Response.Redirect(StrOutPut("PageType"), False)
                End If
                HdnPageQryStrVal.Value = StrTemp
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim i As Integer
            Dim OldValue As Object
            For i = 0 To UBound(ColnEntVar)
                If ColnEntVar(i)("NAME") = ItemName Then
                    OldValue = ColnEntVar(i)("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(i).Add(OldValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(i).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            Dim i As Integer
            If Not IsNothing(ColnEntVar) Then
                For i = 0 To UBound(ColnEntVar)
                    If ColnEntVar(i)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(i)("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim intCount As Integer
        Dim XNode As XmlNode
        Try
            Dim XDoc As New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            XNode = XDoc.SelectSingleNode("ERRMSG")
            intCount = XNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If intCount > 0 Then FnIsMsgTypeExist = True
        Catch
            Throw
        End Try
    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XNode As XmlElement

            XNode = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = XNode("BTNTYPE").InnerText
            StrDefFocus = XNode("DEFFOCUS").InnerText
            StrDefEvent = XNode("DEFEVENT").InnerText
            XNode = Nothing
        Catch
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False) 'AfterTbAction is to handle Pre Process validations i.e if errors are thrown for Validations after corresponding Tb action click
        Try
            Dim XDoc As New XmlDocument, XNode As XmlNode, StrShowErrWin As String
            Dim StrDefEvent As String, StrDefFocus As String, StrBtnType As String, strCurScrType As String
            Dim StrMsg As String, blnIsBRExp As Boolean

            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            XNode = XDoc.SelectSingleNode("ERRMSG")

            If XNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                    Case "C", "A", "E"
                        blnIsBRExp = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If blnIsBRExp = True Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "no"
                        Else
                            StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If
                    Case "CN"
                        If blnHasChildPage = True Then
                            StrMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "yes"
                        Else
                            StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If
                End Select
            End If

            If (Action = "E") And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
                Exit Function
            Else
                StrShowErrWin = "<SCRIPT language='javascript'>FnDispMsg('" & System.Web.HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & System.Web.HttpUtility.JavaScriptStringEncode(StrBtnType) & "', 'Alert',true,'" & System.Web.HttpUtility.JavaScriptStringEncode(StrDefFocus) & "','" & System.Web.HttpUtility.JavaScriptStringEncode(StrDefEvent) & "','" & System.Web.HttpUtility.JavaScriptStringEncode(StrMsg) & "');"
            End If
            If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                If Not (Me.ViewState("ScrType") = Nothing) Then
                    strCurScrType = Me.ViewState("ScrType")
                Else
                    If blnHasChildPage = True Then
                        strCurScrType = "Y"
                    Else
                        strCurScrType = "N"
                    End If
                End If
                HdnScrType.Value = Trim(strCurScrType)
                StrShowErrWin = StrShowErrWin & "FnAfterTBaction('" & Trim(strCurScrType) & "');"
            Else
                If FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ToolTxt.Value = Me.ViewState("PreTBAction") 'IF THERE ARE VALIDATIONS THEN SET THE TOOLTXT.VALUE(pREVIOUSLY CLICKED TB BTN) WITH "PREVIOUSLY CLICKED TB BTN" VIEW STATE VALUE
                    If Not (Me.ViewState("ScrType") = Nothing) Then
                        strCurScrType = Me.ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            strCurScrType = "Y"
                        Else
                            strCurScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(strCurScrType)
                    StrShowErrWin = StrShowErrWin & "objTB.Build('" & Trim(strCurScrType) & "');objTB.fnChangeTBBtn('" & Trim(strCurScrType) & "');" 'IF THERE ARE VALIDATIONS 
                End If
            End If
            StrShowErrWin = StrShowErrWin & "</SCRIPT>"
            RegisterStartupScript("ErrorMsg", StrShowErrWin)
            Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
        Catch
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XMLDoc As New XmlDocument

            XMLDoc.XmlResolver = Nothing
            XMLDoc.LoadXml(XMLStr)
            Dim XmlNoDe As XmlElement = CType(XMLDoc.GetElementsByTagName(TagName).Item(0), XmlElement)
            XmlNoDe.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return XMLDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XDoc As New XmlDocument, xNodes As XmlNodeList
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(Str)

            xNodes = XDoc.GetElementsByTagName(TagName)
            If xNodes.Count > 0 Then
                Return xNodes.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrSplitVal() As String
            ReDim StrSplitVal(4)
            StrSplitVal = Split(Value, "|")
            If StrSplitVal.Length >= ForMenuOrScreenOrPathOrRights Then
                Return StrSplitVal(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrUnAuthId() As String, UserId As String
            ReDim StrUnAuthId(2)
            UserId = Session("UNQID")
            StrUnAuthId = objUIFunctions.FnGetUnAuthorizedId(UserId, MenuId, KeyFields)
            Return StrUnAuthId
        Catch
            Throw
        End Try
    End Function

End Class
