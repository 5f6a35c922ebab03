Option Explicit On
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml
Partial Public Class UL_GOIInvestments_View
    Inherits System.Web.UI.Page

#Region "GetHist-----"

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Select Case ToolTxt.Value.Trim()
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", "G")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & strScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & strScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", "G")
                        ProcGetDraftAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", "H")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & strScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & strScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(strScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", "U")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & strScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & strScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "U")
                        ProcGetUnauthorised()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If

            End Select
        Catch

            Throw

        End Try

    End Function

    Private Function FnGetIt()

        Try
            Dim txtGetIt As String = Request.Form("txtGetIt").ToUpper
            Dim coll As New Collection
            coll = objUIFunctions.FnGetItCommon(txtGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(coll) = True Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session.Item("BtnTriggered") = "btnGetIt"
            Dim SaveHdnPageQueryStrValue As String
            If coll.Item("HasValues") = -1 Then
                SaveHdnPageQueryStrValue = HdnPageQryStrVal.Value() 'storing original qrystrvalue.
                HdnPageQryStrVal.Value = coll.Item("MnuId") + "|"
                HdnPageQryStrVal.Value += coll.Item("ScreenId") + "|"
                HdnPageQryStrVal.Value += coll.Item("MenuPath") + "|"
                HdnPageQryStrVal.Value += coll.Item("AccessRights")
                Session.Item(coll.Item("ScreenId") & "CALLED") = coll.Item("ScrAcronym") + StrSeperator
                Session.Item(coll.Item("ScreenId") & "CALLED") += coll.Item("ScrType") + StrSeperator
                Session.Item(coll.Item("ScreenId") & "CALLED") += coll.Item("Mode") + StrSeperator
                Session.Item(coll.Item("ScreenId") & "CALLED") += coll.Item("KeyFields")
                Session.Item(coll.Item("ScreenId") & "PrntTlBarAXN") = coll.Item("Mode")
                If coll.Item("SplitLength") > 1 Then
                    Select Case UCase(coll.Item("ScrType"))
                        Case "EV"
                            '---Event Screen Types Should Always be called on Win32 Modal------
                            Session.Item("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", coll.Item("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", coll.Item("PageType"))
                        Case Else
                            Response.Redirect(coll.Item("PageType"), False)
                    End Select
                Else
                    Response.Redirect(coll.Item("PageType"), False)
                End If
                HdnPageQryStrVal.Value = SaveHdnPageQueryStrValue
            End If
        Catch

            Throw

        End Try

    End Function

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)

        Try
            Dim i As Integer
            Dim iCnt As Integer
            Dim tmpStr As Object
            iCnt = UBound(ColnEntVar)
            For i = 0 To iCnt
                If ColnEntVar(i).Item("NAME") = ItemName Then
                    tmpStr = ColnEntVar(i).Item("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(i).Add(tmpStr + ItemValue, "INNERTEXT")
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
            Dim i As Integer
            Dim iCnt As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                iCnt = UBound(ColnEntVar)
                For i = 0 To iCnt
                    If ColnEntVar(i).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(i).Item("INNERTEXT")
                        Exit Function
                    End If
                Next
            End If
        Catch

            Throw

        End Try

    End Function
#End Region

#Region "ProcBSShowMsg---------"

    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim xmlDoc As XmlDocument
        xmlDoc = New XmlDocument
        xmlDoc.XmlResolver = Nothing
        Dim root As XmlNode
        Dim node As XmlNodeList
        Dim i As Integer

        Try
            xmlDoc.LoadXml(StrXML)
            root = xmlDoc.SelectSingleNode("ERRMSG")
            node = root.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']")
            i = node.Count
            If i > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch

            Throw

        End Try

    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim TmpElem As XmlElement
        Try
            TmpElem = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = TmpElem.Item("BTNTYPE").InnerText
            StrDefFocus = TmpElem.Item("DEFFOCUS").InnerText
            StrDefEvent = TmpElem.Item("DEFEVENT").InnerText
            TmpElem = Nothing
        Catch

            Throw

        End Try

    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim StrBtnType As String
        Dim StrDefFocus As String
        Dim StrDfEvt As String
        Dim StrAddPageName As String
        Dim msgpgstring As String
        Dim XDoc As XmlDocument
        XDoc = New XmlDocument
        XDoc.XmlResolver = Nothing
        Dim XRoot As XmlNode
        Dim StrScrType As String
        Try
            XDoc.LoadXml(StrRtnErrMsg)
            XRoot = XDoc.SelectSingleNode("ERRMSG")
            If XRoot.SelectNodes("MSGBOXSET").Count > 0 Then    'This node would be appended when the system needs to override the button type else it goes onto default button type which is OK
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDfEvt)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDfEvt = "ok"
                    Case "C", "A", "E"
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDfEvt = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDfEvt = "ok"
                        End If
                    Case "CN"   'While Doing a Close Screen with Having ChildPage related.As of now Child Pages SessionScreens are not handled.
                        If blnHasChildPage = True Then
                            StrAddPageName = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDfEvt = "yes"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDfEvt = "ok"
                        End If
                End Select
            End If
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                msgpgstring = "<SCRIPT language='javascript'>FnDispMsg('" & System.Web.HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & System.Web.HttpUtility.JavaScriptStringEncode(StrBtnType) & "', 'Alert',true,'" & System.Web.HttpUtility.JavaScriptStringEncode(StrDefFocus) & "','" & System.Web.HttpUtility.JavaScriptStringEncode(StrDfEvt) & "','" & System.Web.HttpUtility.JavaScriptStringEncode(StrAddPageName) & "');"
                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    msgpgstring = msgpgstring & "FnAfterTBaction('" & Trim(StrScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    msgpgstring = msgpgstring & "objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
                End If
                msgpgstring += "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", msgpgstring)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch

            Throw

        End Try

    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String

        Try
            Dim Tempxml As New XmlDocument
            Tempxml.XmlResolver = Nothing
            Tempxml.LoadXml(XMLStr)
            Dim TempXel As XmlElement
            TempXel = Tempxml.GetElementsByTagName(TagName).Item(0)
            TempXel.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            Dim myReturnString As String
            myReturnString = Tempxml.InnerXml
            Return myReturnString
        Catch

            Throw

        End Try

    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String

        Try
            Dim Tempxml As New XmlDocument
            Tempxml.XmlResolver = Nothing
            Tempxml.LoadXml(Str)
            Dim TempXel As XmlNodeList
            TempXel = Tempxml.GetElementsByTagName(TagName)
            If TempXel.Count > 0 Then
                Return TempXel.Item(0).InnerXml
            Else : Return ""
            End If
        Catch

            Throw

        End Try

    End Function
#End Region

    '--------------------------------------------------------
    ' Retrun the specific menuId or ScreenId from the Combined Value
    '--------------------------------------------------------
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String

        Try
            Dim TempS(4) As String
            TempS = Split(Value, "|")
            If TempS.Length < ForMenuOrScreenOrPathOrRights Then
                Return ""
            Else
                Return TempS(ForMenuOrScreenOrPathOrRights - 1)
            End If
        Catch

            Throw

        End Try

    End Function

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Dim StrValues(2) As String
        Try
            Dim strUnqId As String = Session("UNQID")
            StrValues = objUIFunctions.FnGetUnAuthorizedId(strUnqId, MenuId, KeyFields)
            Return StrValues

        Catch

            Throw

        End Try
    End Function

End Class
