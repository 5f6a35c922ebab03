Imports System
Imports System.Web.UI
Imports System.Web
Imports System.Collections.Generic
Imports WELNONOFRW.FRW
Imports FWMthDBUtil
Imports WELNONO.Global_ASAX
Imports System.Xml
Imports System.Web.UI.HtmlControls

Partial Public Class UL_ShareOpening_Add
    Inherits System.Web.UI.Page
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim MnuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim MPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim ACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim = "G" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(ScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    'Capture all the Entered Values from the Screen into the Session Variable
                    AsgnEntColintoStorage()
                    'Updates all the Data Source into the Session Storage
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & MPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & MPT & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    'Capture all the Entered Values from the Screen into the Session Variable
                    AsgnEntColintoStorage()
                    'Updates all the Data Source into the Session Storage
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(ScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    'Capture all the Entered Values from the Screen into the Session Variable
                    AsgnEntColintoStorage()
                    'Updates all the Data Source into the Session Storage
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & MPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & MPT & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    'Capture all the Entered Values from the Screen into the Session Variable
                    AsgnEntColintoStorage()
                    'Updates all the Data Source into the Session Storage
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(ScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    'Capture all the Entered Values from the Screen into the Session Variable
                    AsgnEntColintoStorage()
                    'Updates all the Data Source into the Session Storage
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & MPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & MPT & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U")
                    ProcGetUnauthorised()
                    'Capture all the Entered Values from the Screen into the Session Variable
                    AsgnEntColintoStorage()
                    'Updates all the Data Source into the Session Storage
                    AsgnDsfldsintoSession()
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetIt()
        Try
            Dim ClnGetItValues As Collection
            'Assign the value from the Get it Text Box to a String Variable
            Dim StrGetIt As String = Request.Form("txtGetIt").ToUpper
            'Assign a new collection to the Collection Variable
            ClnGetItValues = New Collection
            'Assign the Collection returned from the objUIFunctions.FnGetItCommon into the ClnGetItValues
            ClnGetItValues = objUIFunctions.FnGetItCommon(StrGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(ClnGetItValues) Then 'Valid Screen Acronym Not Keyed
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"
            'Has Value 
            If ClnGetItValues("HasValues") = -1 Then
                'For Entering into Valid Screen
                Dim _OldPageQryStrVal As String = HdnPageQryStrVal.Value
                'Sets the values of Menu Screen and Mode into a Hidden Control
                HdnPageQryStrVal.Value = ClnGetItValues("MnuId") + "|"
                HdnPageQryStrVal.Value += ClnGetItValues("ScreenId") + "|"
                HdnPageQryStrVal.Value += ClnGetItValues("MenuPath") + "|"
                HdnPageQryStrVal.Value += ClnGetItValues("AccessRights")
                Session(ClnGetItValues("ScreenId") & "CALLED") = ClnGetItValues("ScrAcronym") + StrSeperator
                Session(ClnGetItValues("ScreenId") & "CALLED") += ClnGetItValues("ScrType") + StrSeperator
                Session(ClnGetItValues("ScreenId") & "CALLED") += ClnGetItValues("Mode") + StrSeperator
                'Value of the parent key field into session
                Session(ClnGetItValues("ScreenId") & "CALLED") += ClnGetItValues("KeyFields")
                Session(ClnGetItValues("ScreenId") & "PrntTlBarAXN") = ClnGetItValues("Mode")
                If ClnGetItValues("SplitLength") > 1 Then
                    Select Case UCase(ClnGetItValues("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", ClnGetItValues("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", ClnGetItValues("PageType"))
                        Case Else
                            Response.Redirect(ClnGetItValues("PageType"), False)
                    End Select
                Else
                    Response.Redirect(ClnGetItValues("PageType"), False)
                End If
                'Back to the screen from which this subroutine is called
                HdnPageQryStrVal.Value = _OldPageQryStrVal
            End If
        Catch
            Throw
        End Try
    End Function
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim StrTmp As Object
            For intCtr As Integer = 0 To UBound(ColnEntVar)
                If ColnEntVar(intCtr).Item("NAME") = ItemName Then
                    StrTmp = ColnEntVar(intCtr).Item("INNERTEXT")
                    ColnEntVar(intCtr).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(intCtr).Add(StrTmp + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intCtr).Add(ItemValue, "INNERTEXT")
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
            If Not IsNothing(ColnEntVar) Then
                For intCtr As Integer = 0 To UBound(ColnEntVar)
                    If ColnEntVar(intCtr).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(intCtr).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            'Load the XML Value into the XML DOM Object
            Dim XDoc As New Xml.XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            'Select the Root Node 'ERRMSG'
            Dim XNode As Xml.XmlNode = XDoc.SelectSingleNode("ERRMSG")
            If XNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnMsgBoxSettings(ByVal XDoc As Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XmlNode As Xml.XmlElement = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = XmlNode("BTNTYPE").InnerText
            StrDefFocus = XmlNode("DEFFOCUS").InnerText
            StrDefEvent = XmlNode("DEFEVENT").InnerText
            XmlNode = Nothing
        Catch
            Throw
        End Try
    End Function
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            'Assign values depending upon the action
            Dim XDoc As New Xml.XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            Dim XNode As Xml.XmlNode = XDoc.SelectSingleNode("ERRMSG")
            Dim StrScrript, StrScrType, StrAddMsg As String
            Dim StrBtnType, StrDefFocus, StrDefEvent As String
            'Check for MSGBOXSET Settings
            If XNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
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
                        If blnHasChildPage Then
                            StrAddMsg = objTdll.FNReadResource("P039", strlang, "MSG")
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
            If (Action = "E") And (FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "") Then
                FnRetriveFromDs()
            Else
                StrScrript = "<SCRIPT language='javascript'>" & _
                           "FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert'," & _
                           "true" & ",'" & _
                           StrDefFocus & "','" & _
                           StrDefEvent & "','" & _
                           HttpUtility.JavaScriptStringEncode(StrAddMsg) & "');"
                If (AfterTbAction) And (FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process"))) Then
                    If Not ViewState("ScrType") = Nothing Then
                        StrScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrScrript &= "FnAfterTBaction('" & Trim(StrScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ToolTxt.Value = ViewState("PreTBAction")
                    If Not ViewState("ScrType") = Nothing Then
                        StrScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrScrript &= "objTB.Build('" & Trim(StrScrType) & "');" & _
                                    "objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
                End If
                StrScrript &= "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrScrript)
                Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XDoc As New Xml.XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(XMLStr)
            Dim XmlElem As Xml.XmlElement = XDoc.GetElementsByTagName(TagName).Item(0)
            XmlElem.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return XDoc.InnerXml
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XDoc As New Xml.XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(Str)
            Dim XmlNList As Xml.XmlNodeList = XDoc.GetElementsByTagName(TagName)
            If XmlNList.Count > 0 Then
                Return XmlNList(0).InnerXml
            Else
                'No value has been sent. 
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        'Depending upon the value '1' OR '2' OR '3' OR '4' This Function returns a single value from the Value passed to it
        Try
            Dim SplitValue(4) As String
            SplitValue = Split(Value, "|")
            If SplitValue.Length >= ForMenuOrScreenOrPathOrRights Then
                Return SplitValue(ForMenuOrScreenOrPathOrRights - 1)
            End If
            Return ""
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrTemp(2) As String
            Dim StrUnqId As String = Session("UNQID")
            StrTemp = objUIFunctions.FnGetUnAuthorizedId(StrUnqId, MenuId, KeyFields)
            Return StrTemp
        Catch
            Throw
        End Try
    End Function
End Class
