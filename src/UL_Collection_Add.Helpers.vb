Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.Common
Imports System.Xml
Imports WELNONOFRW.FRW.TTAuditTrail
Imports OM_CustInfo
Imports DAL_CustInfo

Partial Public Class UL_Collection_Add
    Inherits System.Web.UI.Page

    
#Region " *************Local Declaration************* "

#Region " Local Object Declaration" 

#End Region

#Region " Local Variable Declaration"

#End Region

#End Region

#Region " Controls "

#End Region

#Region " ************* Base Functions **********************"

#Region "Tool Bar Actions"

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrMenuId, StrScreenId, StrPath, StrScrAcr As String
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrScrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            If ToolTxt.Value.Trim() = "G" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScreenId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrScrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrPath & "&SCRTYP=" & StrScrType & "&CHILD=" & "YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrScrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim() = "H" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScreenId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrScrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrPath & "&SCRTYP=" & StrScrType & "&CHILD=" & "YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrScrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim() = "U" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScreenId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrScrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrPath & "&SCRTYP=" & StrScrType & "&CHILD=" & "YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrScrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrPath & "&SCRTYP=" & StrScrType, False)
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

#Region " Common Function For Doing GetIt "

    Private Function FnGetIt()
        Try

            Dim StrGetVal As String = Request.Form("txtGetIt").ToUpper
            Dim ValuesCollection As New Collection
            Dim StrPrvPageHdnVal As String

            ValuesCollection = objUIFunctions.FnGetItCommon(StrGetVal, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))

            If IsNothing(ValuesCollection) Then
                SetFocus("txtGetIt")
                Exit Function
            Else
                Session("BtnTriggered") = "btnGetIt"

                If ValuesCollection("HasValues") = -1 Then

                    StrPrvPageHdnVal = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = ValuesCollection("MnuId") + "|"
                    HdnPageQryStrVal.Value += ValuesCollection("ScreenId") + "|"
                    HdnPageQryStrVal.Value += ValuesCollection("MenuPath") + "|"
                    HdnPageQryStrVal.Value += ValuesCollection("AccessRights")

                    Session.Item(ValuesCollection("ScreenId") & "CALLED") = ValuesCollection("ScrAcronym") + StrSeperator
                    Session.Item(ValuesCollection("ScreenId") & "CALLED") += ValuesCollection("ScrType") + StrSeperator
                    Session.Item(ValuesCollection("ScreenId") & "CALLED") += ValuesCollection("Mode") + StrSeperator
                    Session.Item(ValuesCollection("ScreenId") & "CALLED") += ValuesCollection("KeyFields")
                    Session.Item(ValuesCollection("ScreenId") & "PrntTlBarAXN") = ValuesCollection("Mode")

                    If ValuesCollection("SplitLength") > 1 Then
                        Select Case UCase(ValuesCollection("ScrType"))
                            Case "EV"
                                Session("evScrType") = "EV"
                                RegisterStartupScript("OpenNewWindow", ValuesCollection("PageType"))
                            Case "N"
                                RegisterStartupScript("OpenNewWindow", ValuesCollection("PageType"))
                            Case Else
                                Response.Redirect(ValuesCollection("PageType"), False)
                        End Select
                    Else
                        Response.Redirect(ValuesCollection("PageType"), False)
                    End If

                    HdnPageQryStrVal.Value = StrPrvPageHdnVal
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False) 'Function to Modify Collection Values
        Try
            Dim Change_index, Change_last As Integer
            Dim ObjOldValue As Object

            Change_last = UBound(ColnEntVar)
            For Change_index = 0 To Change_last
                If ColnEntVar(Change_index)("NAME") = ItemName Then
                    ObjOldValue = ColnEntVar(Change_index)("INNERTEXT")
                    ColnEntVar(Change_index).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(Change_index).Add(ObjOldValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(Change_index).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    Public Function FnRtnColValue(ByVal ItemName As String) As String 'Function to Retrive Collection Values
        Try
            Dim Search_index, Search_last As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                Search_last = UBound(ColnEntVar)

                For Search_index = 0 To Search_last
                    If ColnEntVar(Search_index)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(Search_index)("INNERTEXT")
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
            Dim root As XmlNode
            Dim nodelist As XmlNodeList
            Dim cnt As Integer

            xDoc.LoadXml(StrXML)
            root = xDoc.SelectSingleNode("ERRMSG")

            nodelist = root.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']")
            cnt = nodelist.Count
            If cnt > 0 Then
                FnIsMsgTypeExist = True
            End If

        Catch
            Throw
        End Try
    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim MsgBoxSetNode As XmlElement
            MsgBoxSetNode = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")

            StrBtnType = MsgBoxSetNode.Item("BTNTYPE").InnerText
            StrDefFocus = MsgBoxSetNode.Item("DEFFOCUS").InnerText
            StrDefEvent = MsgBoxSetNode.Item("DEFEVENT").InnerText

            MsgBoxSetNode = Nothing
        Catch
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim AlertScriptBlock As String
            Dim doc As XmlDocument
            Dim rootNode As XmlNode
            Dim StrButtonType, StrDefnFocus, StrDefnEvent, StrScrType, StrBlkExcpMsg As String

            doc = New XmlDocument
            doc.LoadXml(StrRtnErrMsg)
            rootNode = doc.SelectSingleNode("ERRMSG")

            If rootNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(doc, StrButtonType, StrDefnFocus, StrDefnEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrButtonType = "ok"
                        StrDefnFocus = "ok"
                        StrDefnEvent = "ok"
                    Case "C", "A", "E"
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) = True Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrButtonType = "yesno"
                            StrDefnFocus = "yes"
                            StrDefnEvent = "no"
                        Else
                            StrButtonType = "ok"
                            StrDefnFocus = "ok"
                            StrDefnEvent = "ok"
                        End If
                    Case "CN"
                        If blnHasChildPage = True Then
                            StrBlkExcpMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrButtonType = "yesno"
                            StrDefnFocus = "yes"
                            StrDefnEvent = "yes"
                        Else
                            StrButtonType = "ok"
                            StrDefnFocus = "ok"
                            StrDefnEvent = "ok"
                        End If

                End Select
            End If

            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                AlertScriptBlock = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrButtonType & "', 'Alert',true,'" & StrDefnFocus & "','" & StrDefnEvent & "','" & HttpUtility.JavaScriptStringEncode(StrBlkExcpMsg) & "');"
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
                    AlertScriptBlock = AlertScriptBlock & "FnAfterTBaction('" & Trim(StrScrType) & "');"
                Else
                    If FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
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
                        AlertScriptBlock = AlertScriptBlock & "objTB.Build('" & Trim(StrScrType) & "');" & "objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
                    End If
                End If

                AlertScriptBlock = AlertScriptBlock & "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", AlertScriptBlock)

                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If

        Catch
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim doc As New XmlDocument
            doc.LoadXml(XMLStr)
            Dim node As XmlElement
            node = doc.GetElementsByTagName(TagName).Item(0)
            node.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            FnSetTagValue = doc.InnerXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim doc As New XmlDocument
            Dim node As XmlNodeList
            doc.LoadXml(Str)
            node = doc.GetElementsByTagName(TagName)
            If node.Count > 0 Then
                FnGetTagValue = node(0).InnerXml
            Else : FnGetTagValue = ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim ArrHdnVal(4) As String
            ArrHdnVal = Split(Value, "|")
            If ArrHdnVal.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = ArrHdnVal(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim ValArray(2) As String
            Dim UnqId As String = Session("UNQID")
            ValArray = objUIFunctions.FnGetUnAuthorizedId(UnqId, MenuId, KeyFields)
            Return ValArray
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
