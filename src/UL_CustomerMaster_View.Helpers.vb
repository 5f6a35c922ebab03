Imports System.Xml
Imports WELNONOFRW
Imports WELNONO.clsUIFunctions

Partial Class UL_CustomerMaster_View
    Inherits System.Web.UI.Page

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try
            Dim StrMId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrScr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMpth As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            If ToolTxt.Value.Trim = "G" Then  'To Get Draft Information
                If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScr & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScr & "&MPT=" & StrMpth & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScr & "&MPT=" & StrMpth & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then  'To Get History Information
                If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScr & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScr & "&MPT=" & StrMpth & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScr & "&MPT=" & StrMpth & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then 'To Get UnAuthorised Information
                If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScr & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScr & "&MPT=" & StrMpth & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMId & "&SCR=" & StrScr & "&MPT=" & StrMpth & "&SCRTYP=" & StrScrType, False)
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
        Try
            Dim StrGetItnumOrText As String = Request.Form("txtGetIt").ToUpper
            Dim ColGetIt As New Collection
            ColGetIt = objUIFunctions.FnGetItCommon(StrGetItnumOrText, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session.Item("evUsrId"), Session.Item("evJobRole"))
            If IsNothing(ColGetIt) Then  'To set Focus
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session.Item("BtnTriggered") = "btnGetIt"
            If ColGetIt("HasValues") = -1 Then 'true
                Dim StrMenuId As String = ""
                StrMenuId = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = ColGetIt("MnuId") + "|"
                HdnPageQryStrVal.Value += ColGetIt("ScreenId") + "|" 'Used in Document Id
                HdnPageQryStrVal.Value += ColGetIt("MenuPath") + "|"
                HdnPageQryStrVal.Value += ColGetIt("AccessRights")
                Session.Item(ColGetIt("ScreenId") & "CALLED") = ColGetIt("ScrAcronym") + StrSeperator
                Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("ScrType") + StrSeperator
                Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("Mode") + StrSeperator
                Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("KeyFields")
                Session.Item(ColGetIt("ScreenId") & "PrntTlBarAXN") = ColGetIt("Mode") 'for Print Switch Case

                If ColGetIt("SplitLength") > 1 Then
                    Select Case UCase(ColGetIt("ScrType"))
                        Case "EV"
                            Session.Item("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", ColGetIt("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", ColGetIt("PageType"))
                        Case Else
                            Response.Redirect(ColGetIt("PageType"), False)
                    End Select
                Else
                    Response.Redirect(ColGetIt("PageType"), False)
                End If
                HdnPageQryStrVal.Value = StrMenuId
            End If
        Catch
            Throw
        End Try
    End Function
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim intColCnt As Integer
            For intColCnt = 0 To UBound(ColnEntVar)
                If ColnEntVar(intColCnt).Item("NAME") = ItemName Then
                    Dim OldVal As Object
                    OldVal = ColnEntVar(intColCnt).Item("INNERTEXT")
                    ColnEntVar(intColCnt).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(intColCnt).Add(OldVal + ItemValue, "INNERTEXT")
                    Else : ColnEntVar(intColCnt).Add(ItemValue, "INNERTEXT")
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
            Dim intColCnt As Integer
            If Not IsNothing(ColnEntVar) Then
                For intColCnt = 0 To UBound(ColnEntVar)
                    If ColnEntVar(intColCnt).Item("NAME") = ItemName Then
                        Return ColnEntVar(intColCnt).Item("INNERTEXT")
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XDoc As New XmlDocument
            Dim XRoot As XmlNode
            Dim NLst As XmlNodeList
            XDoc.LoadXml(StrXML)
            XRoot = XDoc.SelectSingleNode("ERRMSG") 'Gets Root Element
            NLst = XRoot.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']")
            If NLst.Count > 0 Then Return True Else Return False
        Catch
            Throw
        End Try
    End Function
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim xmlele As XmlElement = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = xmlele.Item("BTNTYPE").InnerText
            StrDefFocus = xmlele.Item("DEFFOCUS").InnerText
            StrDefEvent = xmlele.Item("DEFEVENT").InnerText
            xmlele = Nothing
        Catch
            Throw
        End Try
    End Function
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim XDoc As New XmlDocument
            Dim XRoot As XmlNode
            XDoc.LoadXml(StrRtnErrMsg)
            XRoot = XDoc.SelectSingleNode("ERRMSG") 'Gets Root Element
            Dim StrMsgBoxCnt As String
            Dim StrShowChildMsg, StrBtnType, StrDefFocus, StrDefEvent As String
            Dim StrAfterTbActionVal As String
            If XRoot.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                    Case "C", "A", "E"
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG")) 'If Having Java Script Alert Message Then Ask confirm
                            StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "no"
                        Else : StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If
                    Case "CN"
                        If blnHasChildPage Then
                            StrShowChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "yes"
                        Else : StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If
                End Select
            End If
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then   'When Entire Data Successfully Completed
                FnRetriveFromDs()
            Else
                StrMsgBoxCnt = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrShowChildMsg) & "');"
                Dim ScrType As String
                If (AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process"))) Then
                    If ViewState("ScrType") <> Nothing Then
                        ScrType = ViewState("ScrType")
                    ElseIf blnHasChildPage Then
                        ScrType = "Y"
                    Else : ScrType = "N"
                    End If
                    HdnScrType.Value = Trim(ScrType)
                    StrMsgBoxCnt = StrMsgBoxCnt & "FnAfterTBaction('" & Trim(ScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        ScrType = ViewState("ScrType")
                    ElseIf blnHasChildPage Then
                        ScrType = "Y"
                    Else : ScrType = "N"
                    End If
                    HdnScrType.Value = Trim(ScrType)
                    StrMsgBoxCnt = StrMsgBoxCnt & "objTB.Build('" & Trim(ScrType) & "');" & "objTB.fnChangeTBBtn('" & Trim(ScrType) & "');"
                End If
                StrMsgBoxCnt = StrMsgBoxCnt & "</SCRIPT>"

                RegisterStartupScript("ErrorMsg", StrMsgBoxCnt)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XMLDoc As New XmlDocument
            XMLDoc.LoadXml(XMLStr)
            Dim Xmlele As XmlElement = XMLDoc.GetElementsByTagName(TagName).Item(0)
            Xmlele.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            Return XMLDoc.InnerXml
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XMLDOc As New XmlDocument
            XMLDOc.LoadXml(Str)
            Dim nodLst As XmlNodeList = XMLDOc.GetElementsByTagName(TagName)
            If nodLst.Count > 0 Then Return nodLst.Item(0).InnerXml Else Return ""
        Catch
            Throw
        End Try
    End Function
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim str() As String = New String(4) {}
            str = Split(Value, "|")
            If Not str.Length < ForMenuOrScreenOrPathOrRights Then
                Return CStr(str(ForMenuOrScreenOrPathOrRights - 1))
            Else : Return ""
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrUnAuth() As String = New String(2) {}
            Dim unqid As String = Session("UNQID")
            StrUnAuth = objUIFunctions.FnGetUnAuthorizedId(unqid, MenuId, KeyFields)
            Return StrUnAuth
        Catch
            Throw
        End Try
    End Function
End Class
