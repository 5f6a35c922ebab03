Imports System.Web.UI.Page
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Math
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Web
Imports WELNONOFRW.FRW


Partial Class UL_GOIInvestments_Add
    Inherits System.Web.UI.Page

#Region " Toolbar Actions "

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strScrPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim strScrRights As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim = "G" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    'Adding the Dataset to Session
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strScrRights & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strScrPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strScrRights & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strScrPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    'Adding the Dataset to Session
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    'Adding the Dataset to Session
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strScrRights & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strScrPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strScrRights & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strScrPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    'Adding the Dataset to Session
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    'Adding the Dataset to Session
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strScrRights & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strScrPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strScrRights & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strScrPath & "&SCRTYP=" & StrScrType, False)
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

#Region "Get ID Direct"

    Private Function FnGetIt()
        Try
            Dim StrItName As String = Request.Form.Item("txtGetIt").ToUpper()
            Dim objRetVal As New Collection
            objRetVal = objUIFunctions.FnGetItCommon(StrItName, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(objRetVal) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"
            '----------------------------Setting Hidden Values------------------------------'
            If objRetVal.Item("HasValues") = -1 Then
                Dim StrBkPageQryStrVal As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = objRetVal.Item("MnuId") + "|"
                HdnPageQryStrVal.Value += objRetVal.Item("ScreenId") + "|"
                HdnPageQryStrVal.Value += objRetVal.Item("MenuPath") + "|"
                HdnPageQryStrVal.Value += objRetVal.Item("AccessRights")
                Session.Item(objRetVal.Item("ScreenId") & "CALLED") = objRetVal.Item("ScrAcronym") + StrSeperator
                Session.Item(objRetVal.Item("ScreenId") & "CALLED") += objRetVal.Item("ScrType") + StrSeperator
                Session.Item(objRetVal.Item("ScreenId") & "CALLED") += objRetVal.Item("Mode") + StrSeperator
                Session.Item(objRetVal.Item("ScreenId") & "CALLED") += objRetVal.Item("KeyFields")
                Session.Item(objRetVal.Item("ScreenId") & "PrntTlBarAXN") = objRetVal.Item("Mode")
                '--------------------------------End of Setting Hidden Values-------------------'
                If objRetVal.Item("SplitLength") > 1 Then
                    Select Case UCase(objRetVal.Item("ScrType"))
                        Case "EV"
                            Session.Item("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", objRetVal.Item("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", objRetVal.Item("PageType"))
                        Case Else
                            Response.Redirect(objRetVal.Item("PageType"), False)
                    End Select
                Else
                    Response.Redirect(objRetVal.Item("PageType"), False)
                End If
                HdnPageQryStrVal.Value = StrBkPageQryStrVal
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim IntC As Integer
            Dim strOldVal As Object
            For IntC = 0 To UBound(ColnEntVar)
                If ColnEntVar(IntC).Item("NAME") = ItemName Then
                    strOldVal = ColnEntVar(IntC).Item("INNERTEXT")
                    ColnEntVar(IntC).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(IntC).Add(strOldVal + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(IntC).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim IntC As Integer
            Dim StrRtnVal As String = ""
            If Not IsNothing(ColnEntVar) Then
                For IntC = 0 To UBound(ColnEntVar)
                    If ColnEntVar(IntC).Item("NAME") = ItemName Then
                        StrRtnVal = ColnEntVar(IntC).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
            Return StrRtnVal
        Catch
            Throw
        End Try
    End Function

    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XDoc As XmlDocument
            Dim xnodes As XmlNodeList
            Dim xnode As XmlNode
            Dim l_intc As Integer

            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            xnode = XDoc.SelectSingleNode("ERRMSG")
            xnodes = xnode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']")
            l_intc = xnodes.Count
            If l_intc > 0 Then
                Return True
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim nod As XmlElement
            nod = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = nod.Item("BTNTYPE").InnerText
            StrDefFocus = nod.Item("DEFFOCUS").InnerText
            StrDefEvent = nod.Item("DEFEVENT").InnerText
            nod = Nothing
        Catch
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim StrMsg As String
            Dim xnode As XmlNode
            Dim XDoc As XmlDocument
            Dim strCurScrType As String
            Dim StrDefFocus As String
            Dim StrDefEvent As String
            Dim StrBtnType As String
            Dim StrConfirmMsg As String

            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            xnode = XDoc.SelectSingleNode("ERRMSG")
            If xnode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        If (FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))) Then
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
                            StrConfirmMsg = objTdll.FNReadResource("P039", strlang, "MSG")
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
                StrMsg = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrConfirmMsg) & "');"
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    If Me.ViewState("ScrType") <> Nothing Then
                        strCurScrType = Me.ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            strCurScrType = "Y"
                        Else
                            strCurScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(strCurScrType)
                    StrMsg += "FnAfterTBaction('" & Trim(strCurScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    If Me.ViewState("ScrType") <> Nothing Then
                        strCurScrType = Me.ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            strCurScrType = "Y"
                        Else
                            strCurScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(strCurScrType)
                    StrMsg += "objTB.Build('" & Trim(strCurScrType) & "');objTB.fnChangeTBBtn('" & Trim(strCurScrType) & "');"
                End If
                StrMsg += "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrMsg)
                Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XDoc As XmlDocument
            Dim nod As XmlElement
            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(XMLStr)
            nod = XDoc.GetElementsByTagName(TagName).Item(0)
            nod.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return XDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XDoc As XmlDocument
            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(Str)
            Dim Nodelist As XmlNodeList
            Dim Node As XmlNode
            Nodelist = XDoc.GetElementsByTagName(TagName)
            If Nodelist.Count > 0 Then
                Node = Nodelist.Item(0)
                Return Node.InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrValues(4) As String
            StrValues = Split(Value, "|")
            If StrValues.Length >= ForMenuOrScreenOrPathOrRights Then
                Return StrValues(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim UnAuthId(2) As String
            Dim UnqId As String = Session("UNQID")
            UnAuthId = objUIFunctions.FnGetUnAuthorizedId(UnqId, MenuId, KeyFields)
            Return UnAuthId
        Catch
            Throw
        End Try
    End Function

End Class
