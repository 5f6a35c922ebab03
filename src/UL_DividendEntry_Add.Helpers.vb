#Region " Imports "
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports Microsoft.VisualBasic
Imports WELNONOFRW
#End Region
Partial Public Class UL_DividendEntry_Add
    Inherits System.Web.UI.Page

#Region " Variables Declarations "
#End Region

#Region " Functions "

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim MenuId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)
            Dim ScrId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2)
            Dim MptId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 3)
            Dim AccsRigt As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 4)

            If Me.ToolTxt.Value.Trim = "G" Then 'Getdraft
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(ScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & AccsRigt & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & AccsRigt & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MptId & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf Me.ToolTxt.Value.Trim = "H" Then 'History
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(ScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & AccsRigt & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & AccsRigt & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MptId & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf Me.ToolTxt.Value.Trim = "U" Then 'Getunauthorised
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(ScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & AccsRigt & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MptId & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & AccsRigt & "&MID=" & MenuId & "&SCR=" & ScrId & "&MPT=" & MptId & "&SCRTYP=" & StrScrType, False)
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
            Dim StrGetItValue As String = Request.Form("txtGetIt").ToUpper
            Dim ScrId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2)
            Dim ColGetItColl As New Collection

            ColGetItColl = objUIFunctions.FnGetItCommon(StrGetItValue, ScrId, Session.Item("evUsrId"), Session.Item("evJobRole"))
            If IsNothing(ColGetItColl) Then
                SetFocus("txtGetIt")
                Exit Function
            End If

            Session("BtnTriggered") = "btnGetIt"

            If ColGetItColl.Item("HasValues") = -1 Then
                Dim StrQryStr As String = Me.HdnPageQryStrVal.Value
                Me.HdnPageQryStrVal.Value = ColGetItColl.Item("MnuId") + "|"
                Me.HdnPageQryStrVal.Value += ColGetItColl.Item("ScreenId") + "|"
                Me.HdnPageQryStrVal.Value += ColGetItColl.Item("MenuPath") + "|"
                Me.HdnPageQryStrVal.Value += ColGetItColl.Item("AccessRights")

                Session.Item(ColGetItColl.Item("ScreenId") & "CALLED") = ColGetItColl.Item("ScrAcronym") + StrSeperator
                Session.Item(ColGetItColl.Item("ScreenId") & "CALLED") += ColGetItColl.Item("ScrType") + StrSeperator
                Session.Item(ColGetItColl.Item("ScreenId") & "CALLED") += ColGetItColl.Item("Mode") + StrSeperator

                Session.Item(ColGetItColl.Item("ScreenId") & "CALLED") += ColGetItColl.Item("KeyFields")
                Session.Item(ColGetItColl.Item("ScreenId") & "PrntTlBarAXN") = ColGetItColl.Item("Mode")
                If ColGetItColl.Item("SplitLength") > 1 Then
                    Select Case UCase(ColGetItColl.Item("ScrType"))
                        Case "EV"
                            Session.Item("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", ColGetItColl.Item("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", ColGetItColl.Item("PageType"))
                        Case Else
                            Response.Redirect(ColGetItColl.Item("PageType"), False)
                    End Select
                Else
                    Response.Redirect(ColGetItColl.Item("PageType"), False)
                End If

                Me.HdnPageQryStrVal.Value = StrQryStr
            End If

        Catch
            Throw
        End Try
    End Function
    Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim cnt, UB As Integer
            UB = UBound(ColnEntVar)
            Dim indt As Object
            For cnt = 0 To UB
                If ColnEntVar(cnt)("NAME") = ItemName Then
                    indt = ColnEntVar(cnt)("INNERTEXT")
                    ColnEntVar(cnt).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(cnt).Add((indt + ItemValue), "INNERTEXT")
                    Else
                        ColnEntVar(cnt).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim cnt, UB As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                UB = UBound(ColnEntVar)
                For cnt = 0 To UB
                    If ColnEntVar(cnt)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(cnt)("INNERTEXT")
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
            Dim i As Integer
            Dim xNode, xNodeS As XmlNode
            Dim xDoc As New XmlDocument
            xDoc.LoadXml(StrXML)
            xNode = xDoc.SelectSingleNode("ERRMSG")
            i = xNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If i > 0 Then Return True

        Catch
            Throw
        End Try
    End Function
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim xElem As XmlElement
            xElem = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = xElem.Item("BTNTYPE").InnerText
            StrDefFocus = xElem.Item("DEFFOCUS").InnerText
            StrDefEvent = xElem.Item("DEFEVENT").InnerText
            xElem = Nothing
        Catch
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim xNode As XmlNode
            Dim StrMsg, StrScrType As String
            Dim StrBtnType, StrDefFocus, StrDefEvent, StrChildMsg As String
            Dim xDoc As New XmlDocument
            xDoc.LoadXml(StrRtnErrMsg)
            xNode = xDoc.SelectSingleNode("ERRMSG")
            If xNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(xDoc, StrBtnType, StrDefFocus, StrDefEvent)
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
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
                Exit Function
            End If
            StrMsg = "<SCRIPT language='javascript'>FnDispMsg('" & _
             HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & _
             StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrChildMsg) & "');"
            If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                If ViewState("ScrType") <> Nothing Then
                    StrScrType = ViewState("ScrType")
                ElseIf blnHasChildPage Then
                    StrScrType = "Y"
                Else
                    StrScrType = "N"
                End If
                Me.HdnScrType.Value = Trim(StrScrType)
                StrMsg = StrMsg & "FnAfterTBaction('" & Trim(StrScrType) & "');"
            ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                ToolTxt.Value = ViewState("PreTBAction")
                If ViewState("ScrType") <> Nothing Then
                    StrScrType = ViewState("ScrType")
                ElseIf blnHasChildPage Then
                    StrScrType = "Y"
                Else
                    StrScrType = "N"
                End If
                Me.HdnScrType.Value = Trim(StrScrType)
                StrMsg = StrMsg & "objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
            End If
            StrMsg = StrMsg & "</SCRIPT>"
            RegisterStartupScript("ErrorMsg", StrMsg)
            ViewState("StrRtnErrMsg") = StrRtnErrMsg
        Catch
            Throw
        End Try
    End Function
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim docXml As New System.Xml.XmlDocument
            Dim xelm As XmlElement
            Dim xnl As XmlNodeList
            docXml.LoadXml(XMLStr)
            xnl = docXml.GetElementsByTagName(TagName)
            xelm = xnl.Item(0)
            xelm.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            Return docXml.InnerXml
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim docXml As New System.Xml.XmlDocument
            Dim xnl As XmlNodeList
            docXml.LoadXml(Str)
            xnl = docXml.GetElementsByTagName(TagName)
            If xnl.Count > 0 Then
                Return xnl(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        'ForMenuOrScreenOrPathOrRights=1 for Menu Id, ForMenuOrScreenOrPathOrRights=2 for Screen Id
        'ForMenuOrScreenOrPathOrRights=3 for Menu Path, ForMenuOrScreenOrPathOrRights=4 for Access Rights
        Try
            Dim RetStr(4) As String
            RetStr = Split(Value, "|")
            If RetStr.Length >= ForMenuOrScreenOrPathOrRights Then
                Return RetStr(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrUnAuthFlds(2) As String
            Dim UnqId As String = Session.Item("UNQID")
            StrUnAuthFlds = objUIFunctions.FnGetUnAuthorizedId(UnqId, MenuId, KeyFields)
            Return StrUnAuthFlds
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
