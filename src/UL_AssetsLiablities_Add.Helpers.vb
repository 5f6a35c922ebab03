Imports System.Xml
Imports System.Data.SqlClient
Imports DAL_CustInfo
Imports WELNONOFRW.FRW

Partial Public Class UL_AssetsLiablities_Add
    Inherits System.Web.UI.Page

#Region "Variable Declaration"
#End Region

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strScreenId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strScreenPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim strAccessRights As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim = "G" Then
                If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScreenId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strScreenPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strScreenPath, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScreenId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strScreenPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strScreenPath, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf ToolTxt.Value.Trim = "U" Then
                If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScreenId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strScreenPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strScreenPath, False)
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
        Dim ColGetIt As Collection
        Dim GetItVal As String = Request.Form("txtGetIt").ToUpper()
        Dim strHdnPageQryStrValPrev As String
        Try
            ColGetIt = New Collection
            ColGetIt = objUIFunctions.FnGetItCommon(GetItVal, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(ColGetIt) = True Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"
            If ColGetIt("HasValues") = -1 Then
                strHdnPageQryStrValPrev = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = ColGetIt("MnuId") + "|"
                HdnPageQryStrVal.Value += ColGetIt("ScreenId") + "|"
                HdnPageQryStrVal.Value += ColGetIt("MenuPath") + "|"
                HdnPageQryStrVal.Value += ColGetIt("AccessRights")
                Session(ColGetIt("ScreenId") & "CALLED") = ColGetIt("ScrAcronym") + StrSeperator
                Session(ColGetIt("ScreenId") & "CALLED") += ColGetIt("ScrType") + StrSeperator
                Session(ColGetIt("ScreenId") & "CALLED") += ColGetIt("Mode") + StrSeperator
                Session(ColGetIt("ScreenId") & "CALLED") += ColGetIt("KeyFields")
                Session(ColGetIt("ScreenId") & "PrntTlBarAXN") = ColGetIt("Mode")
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
                HdnPageQryStrVal.Value = strHdnPageQryStrValPrev
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Dim Cnt As Integer
        Dim ItemVal As Object
        Try

            For Cnt = 0 To UBound(ColnEntVar)
                If ColnEntVar(Cnt)("NAME") = ItemName Then
                    ItemVal = ColnEntVar(Cnt)("INNERTEXT")
                    ColnEntVar(Cnt).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(Cnt).Add(ItemVal + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(Cnt).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next

        Catch
            Throw
        End Try
    End Function
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Dim Cnt As Integer
        Try
            FnRtnColValue = ""

            If Not IsNothing(ColnEntVar) Then
                For Cnt = 0 To UBound(ColnEntVar)
                    If ColnEntVar(Cnt)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(Cnt)("INNERTEXT")
                        Exit For
                    End If
                Next

            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim XDoc As XmlDocument
        Dim XNode As XmlNode
        Dim Cnt As Integer
        Try
            XDoc = New XmlDocument
            XDoc.LoadXml(StrXML)
            XNode = XDoc.SelectSingleNode("ERRMSG")
            Cnt = XNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If Cnt > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim XMLnode As XmlElement
        Try
            XMLnode = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = XMLnode.Item("BTNTYPE").InnerText
            StrDefFocus = XMLnode.Item("DEFFOCUS").InnerText
            StrDefEvent = XMLnode.Item("DEFEVENT").InnerText
            XMLnode = Nothing
        Catch
            Throw
        End Try
    End Function
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim XDoc As XmlDocument
        Dim XMLnode As XmlNode
        Dim StrScrpt As String
        Dim StrBtnType As String
        Dim StrDefFocus As String
        Dim StrDefEvent As String
        Dim StrSetScrType As String
        Try
            XDoc = New XmlDocument
            XDoc.LoadXml(StrRtnErrMsg)
            XMLnode = XDoc.SelectSingleNode("ERRMSG")
            If XMLnode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D"
                    Case "N", "M", "R", "H", "G", "U", "PB", "Z", "CN", "AP"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) = True Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", " Do You Want to Continue? ")
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                End Select
            End If
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()

            Else
                StrScrpt = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "');"
                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    If Not ViewState("ScrType") = Nothing Then
                        StrSetScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            StrSetScrType = "Y"
                        Else
                            StrSetScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrSetScrType)
                    StrScrpt += "FnAfterTBaction('" & Trim(StrSetScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
                    ToolTxt.Value = ViewState("PreTBAction")
                    If Not ViewState("ScrType") = Nothing Then
                        StrSetScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            StrSetScrType = "Y"
                        Else
                            StrSetScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrSetScrType)
                    StrScrpt += "objTB.Build('" & Trim(StrSetScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrSetScrType) & "');"
                End If
                StrScrpt += "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrScrpt)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim XDoc As XmlDocument
        Dim xmlEl As XmlElement
        Try
            XDoc = New XmlDocument
            XDoc.LoadXml(XMLStr)
            xmlEl = XDoc.GetElementsByTagName(TagName).Item(0)
            xmlEl.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            FnSetTagValue = XDoc.InnerXml
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim XDocClear As XmlDocument
        Dim xmlElClear As XmlNodeList
        Try
            XDocClear = New XmlDocument
            XDocClear.LoadXml(Str)
            xmlElClear = XDocClear.GetElementsByTagName(TagName)
            If xmlElClear.Count > 0 Then
                FnGetTagValue = xmlElClear.Item(0).InnerXml
            Else
                FnGetTagValue = ""
            End If

        Catch
            Throw
        End Try
    End Function
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Dim StrPageArr(4) As String
        Try
            StrPageArr = Split(Value, "|")
            If StrPageArr.Length < ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = ""
            Else
                FnRetPageHdnVal = StrPageArr(ForMenuOrScreenOrPathOrRights - 1)
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Dim StrRtn(2) As String
        Dim UID As String
        Try
            UID = Session("UNQID")
            StrRtn = objUIFunctions.FnGetUnAuthorizedId(UID, MenuId, KeyFields)
            Return StrRtn
        Catch
            Throw
        End Try
    End Function
    Private Function FnInitScrSessions()
        Try
            Dim HdnPageQryStrValTemp As String

            HdnPageQryStrValTemp = HdnPageQryStrVal.Value

            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(HdnPageQryStrValTemp, 1) & "|"
            End If


            If Not Request.QueryString("SCR") = "" Then

                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else

                HdnPageQryStrVal.Value += FnRetPageHdnVal(HdnPageQryStrValTemp, 2) & "|"
            End If
            If Not Request.QueryString("MPT") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(HdnPageQryStrValTemp, 3) & "|"
            End If
            If Not Request.QueryString("ACR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(HdnPageQryStrValTemp, 4)
            End If
            If Not FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) = "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function
End Class
