Imports System.Xml
Imports System.Web.UI
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports TTUtils.CV
Imports WELNONOFRW.FRW.TTConnection.DAL_Connection
Imports WELNONO.CBS

Partial Class UL_BuyingEntry_View
    Inherits System.Web.UI.Page
#Region "Variables"
#End Region

#Region "WebFormDesignerVars"
#End Region

#Region "Tool Bar Thru Other Screens/Existing in the Page itself"
    Private Function FnGHUToolBarAction(ByVal [Action] As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim ScrMnPath As String
            ScrMnPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim AccessRights As String
            AccessRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim = "G" Then
                If blnFrmShowMsg <> True Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(ScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & AccessRights & "&MID=" & StrMenuId & "&SCR=" & ScrId & "&MPT=" & ScrMnPath & "&SCRTYP=" & StrScrType & "&CHILD=" & "YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & AccessRights & "&MID=" & StrMenuId & "&SCR=" & ScrId & "&MPT=" & ScrMnPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If blnFrmShowMsg <> True Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(ScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & AccessRights & "&MID=" & StrMenuId & "&SCR=" & ScrId & "&MPT=" & ScrMnPath & "&SCRTYP=" & StrScrType & "&CHILD=" & "YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & AccessRights & "&MID=" & StrMenuId & "&SCR=" & ScrId & "&MPT=" & ScrMnPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If blnFrmShowMsg <> True Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(ScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & AccessRights & "&MID=" & StrMenuId & "&SCR=" & ScrId & "&MPT=" & ScrMnPath & "&SCRTYP=" & StrScrType & "&CHILD=" & "YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & AccessRights & "&MID=" & StrMenuId & "&SCR=" & ScrId & "&MPT=" & ScrMnPath & "&SCRTYP=" & StrScrType, False)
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
#End Region

#Region "Get It "
    Private Function FnGetIt()
        Try
            Dim GtIt As String
            GtIt = Request.Form("txtGetIt").ToUpper
            Dim ColGetIt As New Collection
            ColGetIt = objUIFunctions.FnGetItCommon(GtIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session.Item("evUsrId"), Session.Item("evJobRole"))
            If IsNothing(ColGetIt) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session.Item("BtnTriggered") = "btnGetIt"
            If ColGetIt("HasValues") = True Then
                Dim StrHdnVal As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = ColGetIt("MnuId") + "|"
                HdnPageQryStrVal.Value += ColGetIt("ScreenId") + "|"
                HdnPageQryStrVal.Value += ColGetIt("MenuPath") + "|"
                HdnPageQryStrVal.Value += ColGetIt("AccessRights")
                Session.Item(ColGetIt("ScreenId") & "CALLED") = ColGetIt("ScrAcronym") + StrSeperator
                Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("ScrType") + StrSeperator
                Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("Mode") + StrSeperator
                Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("KeyFields")
                Session.Item(ColGetIt("ScreenId") & "PrntTlBarAXN") = ColGetIt("Mode")
                If ColGetIt("SplitLength") > 1 Then

                    If UCase(ColGetIt("ScrType")) = "EV" Then
                        Session("evScrType") = "EV"
                        RegisterStartupScript("OpenNewWindow", ColGetIt("PageType"))
                    ElseIf UCase(ColGetIt("ScrType")) = "N" Then
                        RegisterStartupScript("OpenNewWindow", ColGetIt("PageType"))
                    Else
                        Response.Redirect(ColGetIt("PageType"), False)
                    End If
                Else
                    Response.Redirect(ColGetIt("PageType"), False)
                End If
                HdnPageQryStrVal.Value = StrHdnVal

            End If
        Catch
            Throw
        End Try

    End Function
#End Region

#Region "Support Functions"


#Region "FnChangeColValues"
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Dim CntrCol As Integer
        Dim Tempstr
        Try
            For CntrCol = 0 To UBound(ColnEntVar)
                If ColnEntVar(CntrCol)("NAME") = ItemName Then
                    Tempstr = ColnEntVar(CntrCol)("INNERTEXT")
                    ColnEntVar(CntrCol).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(CntrCol).Add(Tempstr + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(CntrCol).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnRtnColValue"
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Dim CntrCol As Integer
        Dim ReturnVal As Integer
        Dim Tempstr As String
        Try
        Tempstr = ""
        If IsNothing(ColnEntVar) = False Then
            For CntrCol = 0 To UBound(ColnEntVar)
                If ColnEntVar(CntrCol)("NAME") = ItemName Then
                    Tempstr = ColnEntVar(CntrCol)("INNERTEXT")
                    Exit For
                End If
            Next
        End If
        Return Tempstr
        Catch
            Throw
        End Try
    End Function

#End Region

#End Region

#Region "MbrShpMaint"

#Region "Xml Manipulation Functions"
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim xmlDoc As XmlDocument
        Dim xmlnode As XmlNode
        Dim cnt As Integer
        Dim cnt1 As Integer
        Try
            xmlDoc = New XmlDocument()
            xmlDoc.LoadXml(StrXML)
            xmlnode = xmlDoc.SelectSingleNode("ERRMSG")
            cnt = xmlnode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If cnt > 0 Then
                Return True
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim xnode As XmlElement
        Try
            xnode = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = xnode.Item("BTNTYPE").InnerText
            StrDefFocus = xnode.Item("DEFFOCUS").InnerText
            StrDefEvent = xnode.Item("DEFEVENT").InnerText
            xnode = Nothing
        Catch
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal [Action] As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim XMLDoc As XmlDocument
        Dim XElem As XmlNode
        Dim StrMsg As String
        Dim STrBtns As String
        Dim DefaultFocus As String
        Dim DefaultEvent As String
        Dim ScrType As String
        Dim blnShowCanConfirmMsg As Boolean
        Dim StrCanConfirm As String
        Try
            XMLDoc = New XmlDocument()
            XMLDoc.LoadXml(StrRtnErrMsg)
            XElem = XMLDoc.SelectSingleNode("ERRMSG")
            If XElem.SelectNodes("MSGBOXSET").Count > 0 Then
                Call FnMsgBoxSettings(XMLDoc, STrBtns, DefaultFocus, DefaultEvent)
            Else
                Select Case [Action]
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        STrBtns = "ok"
                        DefaultFocus = "ok"
                        DefaultEvent = "ok"
                    Case "C", "A", "E"
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) = True Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            STrBtns = "yesno"
                            DefaultFocus = "yes"
                            DefaultEvent = "no"
                        Else
                            STrBtns = "ok"
                            DefaultFocus = "ok"
                            DefaultEvent = "ok"
                        End If
                    Case "CN"
                        If blnHasChildPage Then
                            StrCanConfirm = objTdll.FNReadResource("P039", strlang, "MSG")
                            STrBtns = "yesno"
                            DefaultFocus = "yes"
                            DefaultEvent = "yes"
                        Else
                            STrBtns = "ok"
                            DefaultFocus = "ok"
                            DefaultEvent = "ok"
                        End If
                End Select
            End If
            If [Action] = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                'When you arrive at this screen from another master screen, an extra alert is thrown
                'before retrieving
                Call FnRetriveFromDs()
            Else
                StrMsg = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & HttpUtility.JavaScriptStringEncode(STrBtns) & "', 'Alert',true,'" & HttpUtility.JavaScriptStringEncode(DefaultFocus) & "','" & HttpUtility.JavaScriptStringEncode(DefaultEvent) & "','" & HttpUtility.JavaScriptStringEncode(StrCanConfirm) & "');"
                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then
                    If Me.ViewState!ScrType <> Nothing Then
                        ScrType = Me.ViewState!ScrType
                    ElseIf blnHasChildPage Then
                        ScrType = "Y"
                    Else
                        ScrType = "N"
                    End If
                    HdnScrType.Value = Trim(ScrType)
                    StrMsg = StrMsg & "FnAfterTBaction('" & Trim(ScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then   ' Else added to avoid error when saving  
                    ToolTxt.Value = Me.ViewState!PreTBAction
                    If Me.ViewState!ScrType <> Nothing Then
                        ScrType = Me.ViewState!ScrType
                    ElseIf blnHasChildPage Then
                        ScrType = "Y"
                    Else
                        ScrType = "N"
                    End If
                    HdnScrType.Value = Trim(ScrType)
                    StrMsg = StrMsg & "objTB.Build('" & Trim(ScrType) & "');objTB.fnChangeTBBtn('" & Trim(ScrType) & "');"
                End If
                StrMsg = StrMsg & "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrMsg)
                Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim xmlDoc As XmlDocument
        Dim xmlNodeList As XmlNodeList
        Try
            xmlDoc = New XmlDocument
            xmlDoc.LoadXml(XMLStr)
            Dim node As XmlElement
            node = xmlDoc.GetElementsByTagName(TagName).Item(0)
            node.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return (xmlDoc.InnerXml)
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim xmlDoc As XmlDocument
        Dim nodelist As XmlNodeList
        Try
            xmlDoc = New XmlDocument
            xmlDoc.LoadXml(Str)
            nodelist = xmlDoc.GetElementsByTagName(TagName)
            If (nodelist.Count > 0) Then
                Return nodelist.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Int32) As String
        Dim StrPgHdnVal() As String
        Try
            Dim SplitCnt As Integer
            ReDim StrPgHdnVal(4)
            StrPgHdnVal = Split(Value, "|")
            'handled error due to value is not assigned in query string for MnuID so the variable STrPgHdnVal doest not have a value
            'so return type function should be empty string
            If StrPgHdnVal.Length < ForMenuOrScreenOrPathOrRights Then Return ""
            Return StrPgHdnVal(ForMenuOrScreenOrPathOrRights - 1)
        Catch
            Throw
        End Try

    End Function
#End Region

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)

        Try

            Dim RtnArr(2) As String

            Dim UNQID As String = Session.Item("UNQID")

            RtnArr = objUIFunctions.FnGetUnAuthorizedId(UNQID, MenuId, KeyFields)

            Return RtnArr

        Catch

            Throw

        End Try

    End Function

End Class
