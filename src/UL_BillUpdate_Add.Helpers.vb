Imports System.Xml
Imports System.Data.OleDb
Imports System.Web.UI
Imports System
Imports System.Collections.Generic
Imports System.Web.UI.Page
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Partial Public Class UL_BillUpdate_Add
    Inherits System.Web.UI.Page

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            If ToolTxt.Value.Trim() = "G" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId + "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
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
            ElseIf ToolTxt.Value.Trim() = "H" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId + "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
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
            ElseIf ToolTxt.Value.Trim() = "U" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId + "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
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
        Try
            Dim strGTVal As String = Request.Form("txtGetIt").ToUpper
            Dim ColGetIt As New Collection

            ColGetIt = objUIFunctions.FnGetItCommon(strGTVal, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))

            If IsNothing(ColGetIt) Then
                SetFocus("txtGetIt")
            Else
                Session("BtnTriggered") = "btnGetIt"

                If ColGetIt.Item("HasValues") = -1 Then
                    Dim StrOldPageQryStrVal As String = HdnPageQryStrVal.Value

                    HdnPageQryStrVal.Value = ColGetIt.Item("MnuId") + "|"
                    HdnPageQryStrVal.Value += ColGetIt.Item("ScreenId") + "|"
                    HdnPageQryStrVal.Value += ColGetIt.Item("MenuPath") + "|"
                    HdnPageQryStrVal.Value += ColGetIt.Item("AccessRights")

                    Session.Item(ColGetIt.Item("ScreenId") & "CALLED") = ColGetIt.Item("ScrAcronym") + StrSeperator

                    Session.Item(ColGetIt.Item("ScreenId") & "CALLED") += ColGetIt.Item("ScrType") + StrSeperator

                    Session.Item(ColGetIt.Item("ScreenId") & "CALLED") += ColGetIt.Item("Mode") + StrSeperator

                    Session.Item(ColGetIt.Item("ScreenId") & "CALLED") += ColGetIt.Item("KeyFields")

                    Session(((ColGetIt.Item("ScreenId")) & "PrntTlBarAXN")) = ColGetIt.Item("Mode")
                    If ColGetIt.Item("SplitLength") > 1 Then

                        Select Case UCase(ColGetIt.Item("ScrType"))
                            Case "EV"
                                Session("evScrType") = "EV"
                                RegisterStartupScript("OpenNewWindow", ColGetIt.Item("PageType"))
                            Case "N"
                                RegisterStartupScript("OpenNewWindow", ColGetIt.Item("PageType"))
                            Case Else
                                Response.Redirect(ColGetIt.Item("PageType"), False)
                        End Select
                    Else
                        Response.Redirect(ColGetIt.Item("PageType"), False)
                    End If
                    HdnPageQryStrVal.Value = StrOldPageQryStrVal
                End If


            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Dim i As Integer
        Dim CollLength As Integer
        Dim ObjOldValue As Object


        Try
            CollLength = UBound(ColnEntVar)
            For i = 0 To CollLength
                If ColnEntVar(i)("NAME") = ItemName Then

                    ObjOldValue = ColnEntVar(i)("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(i).Add((ObjOldValue + ItemValue), "INNERTEXT")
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
        Dim i As Integer
        Dim CollLength As Integer
        Try
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                CollLength = UBound(ColnEntVar)
                For i = 0 To CollLength
                    If ColnEntVar(i)("NAME") = ItemName Then

                        FnRtnColValue = CStr(ColnEntVar(i)("INNERTEXT"))
                        Exit Function
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim oNode As System.Xml.XmlNode
        Dim objDOMDocument As System.Xml.XmlDocument
        Dim NodeCount As Integer
        Try
            objDOMDocument = New System.Xml.XmlDocument
            objDOMDocument.XmlResolver = Nothing
            objDOMDocument.LoadXml(StrXML)
            oNode = objDOMDocument.SelectSingleNode("ERRMSG")
            NodeCount = oNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If NodeCount > 0 Then FnIsMsgTypeExist = True


        Catch
            Throw
        End Try

    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As System.Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim oElement As System.Xml.XmlElement
        Try
            oElement = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = oElement("BTNTYPE").InnerText
            StrDefFocus = oElement("DEFFOCUS").InnerText
            StrDefEvent = oElement("DEFEVENT").InnerText

            oElement = Nothing
        Catch
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim StrScript, BtnType, DefFocus, DefEvent, ScrType, Custommsg As String
        Dim oNode As System.Xml.XmlNode
        Dim objDOMDocument As System.Xml.XmlDocument
        Dim blnIsValidations As Boolean
        Try
            objDOMDocument = New System.Xml.XmlDocument
            objDOMDocument.XmlResolver = Nothing
            objDOMDocument.LoadXml(StrRtnErrMsg)
            oNode = objDOMDocument.SelectSingleNode("ERRMSG")
            If oNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(objDOMDocument, BtnType, DefFocus, DefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        BtnType = "ok"
                        DefFocus = "ok"
                        DefEvent = "ok"
                    Case "C", "A", "E"
                        blnIsValidations = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If blnIsValidations Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            BtnType = "yesno"
                            DefFocus = "yes"
                            DefEvent = "no"
                        Else
                            BtnType = "ok"
                            DefFocus = "ok"
                            DefEvent = "ok"
                        End If
                    Case "CN"
                        If blnHasChildPage Then
                            Custommsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            BtnType = "yesno"
                            DefFocus = "yes"
                            DefEvent = "yes"
                        Else
                            BtnType = "ok"
                            DefFocus = "ok"
                            DefEvent = "ok"
                        End If
                End Select

            End If
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                StrScript = "<SCRIPT language='javascript'>FnDispMsg('" & System.Web.HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & System.Web.HttpUtility.JavaScriptStringEncode(BtnType) & "', 'Alert',true,'" & System.Web.HttpUtility.JavaScriptStringEncode(DefFocus) & "','" & System.Web.HttpUtility.JavaScriptStringEncode(DefEvent) & "','" & System.Web.HttpUtility.JavaScriptStringEncode(Custommsg) & "');"

                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    If ViewState("ScrType") <> Nothing Then
                        ScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            ScrType = "Y"
                        Else
                            ScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(ScrType)
                    StrScript = StrScript & "FnAfterTBaction('" & Trim(ScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        ScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            ScrType = "Y"
                        Else
                            ScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(ScrType)
                    StrScript = StrScript & "objTB.Build('" & Trim(ScrType) & "');" & _
                                            "objTB.fnChangeTBBtn('" & Trim(ScrType) & "');"
                End If

                StrScript = StrScript & "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrScript)

                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch

            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim objDOMDocument As System.Xml.XmlDocument
        Dim oElement As System.Xml.XmlElement
        Try
            objDOMDocument = New System.Xml.XmlDocument
            objDOMDocument.XmlResolver = Nothing
            objDOMDocument.LoadXml(XMLStr)
            oElement = CType(objDOMDocument.GetElementsByTagName(TagName).Item(0), System.Xml.XmlElement)
            oElement.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return objDOMDocument.InnerXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim objDOMDocument As System.Xml.XmlDocument
        Dim oNodeList As System.Xml.XmlNodeList
        Try
            objDOMDocument = New System.Xml.XmlDocument
            objDOMDocument.XmlResolver = Nothing
            objDOMDocument.LoadXml(Str)
            oNodeList = objDOMDocument.GetElementsByTagName(TagName)
            If oNodeList.Count > 0 Then
                Return oNodeList(0).InnerXml

            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnRetPageHdnVal(ByVal Value As String, _
                                     ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        'While Page Navigation data passed Through Querystring, Since in Querystring two HackersVariables are passed (SCR and MID)
        'To Avoid that values passed in Hidden variable HdnPageQryStrVal, And hidden Variable Value Return from this function
        Dim Values() As String = New String(4) {}
        'Values(0) = Menu Id
        'Values(1) = Screen Id
        'Values(2) = Screen MenuPath
        'Values(3) = Screen Access Rights
        Try
            Values = Split(Value, "|")
            If Values.Length < ForMenuOrScreenOrPathOrRights Then
                Return ""
            Else
                Return Values(ForMenuOrScreenOrPathOrRights - 1)
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim ArrUnAuthorizeId(2) As String
            ArrUnAuthorizeId = objUIFunctions.FnGetUnAuthorizedId(Session("UNQID"), MenuId, KeyFields)
            Return ArrUnAuthorizeId
        Catch
            Throw
        End Try
    End Function
End Class
