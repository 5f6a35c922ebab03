Option Explicit On

Imports System.Web
Imports System.Web.UI

Imports System.Xml

Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTDeveloper

Imports OM_CustInfo.OM.CustInfoCorp

Partial Public Class UL_CustomerMaster_Add
    Inherits System.Web.UI.Page

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strScreenId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strMntPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim strAccessrights As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            If ToolTxt.Value.Trim = "G" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScreenId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessrights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMntPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessrights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMntPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScreenId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessrights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMntPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessrights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMntPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScreenId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessrights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMntPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessrights & "&MID=" & strMenuId & "&SCR=" & strScreenId & "&MPT=" & strMntPath & "&SCRTYP=" & StrScrType, False)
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
            Dim StrGetIt As String = Request.Form("txtGetIt").ToUpper
            Dim ColGetIt As New Collection
            Dim strOldPageQryStrVal As String

            ColGetIt = objUIFunctions.FnGetItCommon(StrGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), CStr(Session("evUsrId")), CStr(Session("evJobRole")))

            If IsNothing(ColGetIt) Then
                SetFocus("txtGetIt")
            Else
                Session("BtnTriggered") = "btnGetIt"
                If ColGetIt("HasValues") = -1 Then
                    strOldPageQryStrVal = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = ColGetIt("MnuId") + "|"
                    HdnPageQryStrVal.Value += ColGetIt("ScreenId") + "|"
                    HdnPageQryStrVal.Value += ColGetIt("MenuPath") + "|"
                    HdnPageQryStrVal.Value += ColGetIt("AccessRights")
                    Session.Item(ColGetIt("ScreenId") & "CALLED") = ColGetIt("ScrAcronym") + StrSeperator
                    Session.Item(ColGetIt("ScreenId") & "CALLED") += (ColGetIt("ScrType") + StrSeperator)
                    Session.Item(ColGetIt("ScreenId") & "CALLED") += (ColGetIt("Mode") + StrSeperator)
                    Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("KeyFields")
                    Session.Item(ColGetIt("ScreenId") & "PrntTlBarAXN") = ColGetIt("Mode")
                    If ColGetIt("SplitLength") > 1 Then
                        Dim StrScrTyp As Object = UCase(ColGetIt("ScrType"))
                        If StrScrTyp = "EV" Then
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", CStr(ColGetIt("PageType")))
                        ElseIf StrScrTyp = "N" Then
                            RegisterStartupScript("OpenNewWindow", CStr(ColGetIt("PageType")))
                        Else
                            Response.Redirect(ColGetIt("PageType"), False)
                        End If
                    Else
                        Response.Redirect(ColGetIt("PageType"), False)
                    End If
                    HdnPageQryStrVal.Value = strOldPageQryStrVal
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim i As Integer
            Dim InnText As Object

            For i = 0 To UBound(ColnEntVar)
                If ColnEntVar(i).Item("NAME") = ItemName Then
                    InnText = ColnEntVar(i).Item("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(i).Add(InnText + ItemValue, "INNERTEXT")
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
            Dim i, UBnd As Integer
            FnRtnColValue = ""

            If Not IsNothing(ColnEntVar) Then
                UBnd = UBound(ColnEntVar)
                For i = 0 To UBnd
                    If ColnEntVar(i).Item("NAME") = ItemName Then
                        FnRtnColValue = CStr(ColnEntVar(i).Item("INNERTEXT"))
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
            Dim xDoc As New XmlDocument
            Dim xMsgNode As XmlNode
            Dim MsgCount As Integer


            xDoc.LoadXml(StrXML)
            xMsgNode = xDoc.SelectSingleNode("ERRMSG")
            MsgCount = xMsgNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count

            If MsgCount > 0 Then
                Return True
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim xNd As XmlElement

            xNd = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")

            StrBtnType = xNd.Item("BTNTYPE").InnerText
            StrDefFocus = xNd.Item("DEFFOCUS").InnerText
            StrDefEvent = xNd.Item("DEFEVENT").InnerText

            xNd = Nothing

        Catch
            Throw
        End Try
    End Function
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim strScrTyp As String
            Dim xDoc As New XmlDocument
            Dim xnode As XmlNode
            Dim StrStartupScr As String
            Dim StrBtnType As String
            Dim StrDefFocus As String
            Dim StrDefEvent As String
            Dim strMsg As String


            xDoc.LoadXml(StrRtnErrMsg)
            xnode = xDoc.SelectSingleNode("ERRMSG")
            If xnode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(xDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", Me.strlang, "MSG"))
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
                            strMsg = objTdll.FNReadResource("P039", Me.strlang, "MSG")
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
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                StrStartupScr = "<SCRIPT language='javascript'>"
                StrStartupScr = StrStartupScr & "FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(strMsg) & "');"
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    If Me.ViewState("ScrType") <> Nothing Then
                        strScrTyp = Me.ViewState("ScrType")
                    ElseIf blnHasChildPage Then
                        strScrTyp = "Y"
                    Else
                        strScrTyp = "N"
                    End If
                    HdnScrType.Value = Trim(strScrTyp)
                    StrStartupScr = StrStartupScr + "FnAfterTBaction('" + Trim(strScrTyp) + "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    If Me.ViewState("ScrType") <> Nothing Then
                        strScrTyp = Me.ViewState("ScrType")
                    ElseIf blnHasChildPage Then
                        strScrTyp = "Y"
                    Else
                        strScrTyp = "N"
                    End If
                    HdnScrType.Value = Trim(strScrTyp)
                    StrStartupScr = StrStartupScr + "objTB.Build('" + Trim(strScrTyp) + "');" + "objTB.fnChangeTBBtn('" + Trim(strScrTyp) + "');"
                End If
                StrStartupScr = StrStartupScr + "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrStartupScr)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim xmlDoc As New XmlDocument
            xmlDoc.LoadXml(XMLStr)

            Dim xmElement As System.Xml.XmlElement
            xmElement = CType(xmlDoc.GetElementsByTagName(TagName).Item(0), System.Xml.XmlElement)
            xmElement.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return xmlDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim xmlDoc As New XmlDocument
            xmlDoc.LoadXml(Str)
            Dim xNodes As XmlNodeList
            xNodes = xmlDoc.GetElementsByTagName(TagName)
            If xNodes.Count > 0 Then
                FnGetTagValue = xNodes.Item(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim strSplitVal(4) As String
            strSplitVal = Split(Value, "|")
            If strSplitVal.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = strSplitVal(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrUnAuthId(2) As String
            Dim StrUnQId As String

            StrUnQId = CStr(Session("UNQID"))
            StrUnAuthId = objUIFunctions.FnGetUnAuthorizedId(StrUnQId, MenuId, KeyFields)
            Return StrUnAuthId
        Catch
            Throw
        End Try
    End Function

End Class
