Imports System.Xml
Imports System.Web
Imports WELNONO.clsUIFunctions
Partial Public Class UL_BuyingEntry_Add
    Inherits System.Web.UI.Page
#Region "Variable Declaration"
#Region "Variables"

#End Region
#End Region
#Region "Global Variables"
#End Region
#Region "Controls"
#End Region
#Region "Toolbar"
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim strMnuId, strScrId, StrMnuPth, StrScrAccRit As String
            strMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMnuPth = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrScrAccRit = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim = "G" Then  '"DBGet"
                If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId + "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName + "?ACR=" & StrScrAccRit & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & StrMnuPth & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName + "?ACR=" & StrScrAccRit & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & StrMnuPth & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then  '"DBHistory"
                If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId + "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName + "?ACR=" & StrScrAccRit & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & StrMnuPth & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName + "?ACR=" & StrScrAccRit & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & StrMnuPth & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then  '"Unauthorised"
                If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId + "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName + "?ACR=" & StrScrAccRit & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & StrMnuPth & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName + "?ACR=" & StrScrAccRit & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & StrMnuPth & "&SCRTYP=" & StrScrType, False)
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
            Dim StrOldPageQryStrVal, StrGetIt As String
            Dim ColItemDtl As New Collection
            StrGetIt = Request.Form("txtGetIt").ToUpper
            ColItemDtl = objUIFunctions.FnGetItCommon(StrGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(ColItemDtl) = True Then
                Me.SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"
            If ColItemDtl("HasValues") = -1 Then
                StrOldPageQryStrVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = ColItemDtl("MnuId") + "|"
                HdnPageQryStrVal.Value += ColItemDtl("ScreenId") + "|"
                HdnPageQryStrVal.Value += ColItemDtl("MenuPath") + "|"
                HdnPageQryStrVal.Value += ColItemDtl("AccessRights")
                Session.Item(ColItemDtl("ScreenId") & "CALLED") = ColItemDtl("ScrAcronym") + StrSeperator
                Session.Item(ColItemDtl("ScreenId") & "CALLED") += ColItemDtl("ScrType") + StrSeperator
                Session.Item(ColItemDtl("ScreenId") & "CALLED") += ColItemDtl("Mode") + StrSeperator
                Session.Item(ColItemDtl("ScreenId") & "CALLED") += ColItemDtl("KeyFields")
                Session.Item(ColItemDtl("ScreenId") & "PrntTlBarAXN") = ColItemDtl("Mode")
                If ColItemDtl("SplitLength") > 1 Then
                    Select Case UCase(ColItemDtl("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", ColItemDtl("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", ColItemDtl("PageType"))
                        Case Else
                            Response.Redirect(ColItemDtl("PageType"), False)
                    End Select
                Else
                    Response.Redirect(ColItemDtl("PageType"), False)
                End If
                HdnPageQryStrVal.Value = StrOldPageQryStrVal
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
    Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False) As Object
        'Purpose change the collection textproperty value
        Dim StrTemp As Object
        Dim intIndx As Integer
        Try
            For intIndx = 0 To Microsoft.VisualBasic.UBound(ColnEntVar)
                If ColnEntVar(intIndx).Item("NAME") = ItemName Then
                    StrTemp = ColnEntVar(intIndx).Item("INNERTEXT")
                    ColnEntVar(intIndx).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(intIndx).Add(StrTemp + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intIndx).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        'Purpose return the collection textproperty value based upon the name
        Try
            Dim intIndx As Integer
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                For intIndx = 0 To Microsoft.VisualBasic.UBound(ColnEntVar)
                    If ColnEntVar(intIndx).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(intIndx).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
#Region "XML"
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XDoc As New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            Dim NodeCount As Integer
            Dim xelTemp As XmlNode
            xelTemp = XDoc.SelectSingleNode("ERRMSG")
            NodeCount = xelTemp.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If NodeCount > 0 Then FnIsMsgTypeExist = True
        Catch
            Throw
        End Try
    End Function
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        'used by FnShowMsgPage Function
        ' Reterive btn type,Default focus and default event from the XMLSchema.
        Try
            Dim xelTemp As XmlElement
            xelTemp = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = xelTemp.Item("BTNTYPE").InnerText
            StrDefFocus = xelTemp.Item("DEFFOCUS").InnerText
            StrDefEvent = xelTemp.Item("DEFEVENT").InnerText
            xelTemp = Nothing
        Catch
            Throw
        End Try
    End Function
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim StrDefEvent, StrDefFocus, StrBtnType, StrMsgFun, StrSctType As String
        Try
            Dim XDoc As New XmlDocument, ErrNode As XmlNode
            Dim SplitTemp As Boolean
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            ErrNode = XDoc.SelectSingleNode("ERRMSG")
            If ErrNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            ElseIf Action = "F" Or Action = "V" Or Action = "D" Or Action = "N" Or Action = "M" Or Action = "R" Or Action = "H" Or Action = "G" Or Action = "U" Or Action = "PB" Or Action = "Z" Or Action = "AP" Or Action = "P" Then
                StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
            ElseIf Action = "C" Or Action = "A" Or Action = "E" Then
                SplitTemp = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                If SplitTemp = True Then
                    StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                    StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "no"
                Else
                    StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                End If
            ElseIf Action = "CN" Then
                If blnHasChildPage = True Then
                    StrMsgFun = objTdll.FNReadResource("P039", strlang, "MSG")
                    StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "yes"
                Else : StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                End If
            End If
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                Dim StrMsgFunCal As String
                StrMsgFunCal = "<SCRIPT language='javascript'>FnDispMsg('" + HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) + "','','','" + StrBtnType + "', 'Alert',true,'" + StrDefFocus + "','" + StrDefEvent + "','" + HttpUtility.JavaScriptStringEncode(StrMsgFun) + "');"
                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then
                    If Me.ViewState("ScrType") <> Nothing Then
                        StrSctType = Me.ViewState("ScrType")
                    Else
                        If blnHasChildPage = True Then
                            StrSctType = "Y"
                        Else
                            StrSctType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrSctType)
                    StrMsgFunCal += "FnAfterTBaction('" + Trim(StrSctType) + "');"
                Else
                    If FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
                        ToolTxt.Value = Me.ViewState("PreTBAction")
                        If Me.ViewState("ScrType") <> Nothing Then
                            StrSctType = Me.ViewState("ScrType")
                        Else
                            If blnHasChildPage = True Then
                                StrSctType = "Y"
                            Else
                                StrSctType = "N"
                            End If
                        End If
                        HdnScrType.Value = Trim(StrSctType)
                        StrMsgFunCal += "objTB.Build('" + Trim(StrSctType) & "');objTB.fnChangeTBBtn('" + Trim(StrSctType) + "');"
                    End If
                End If
                StrMsgFunCal += "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrMsgFunCal)
                Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim doc As New XmlDocument
        Try
            doc.XmlResolver = Nothing
            doc.LoadXml(XMLStr)
            Dim nodeList As XmlNodeList
            Dim xel As XmlElement
            nodeList = doc.GetElementsByTagName(TagName)
            xel = nodeList.Item(0)
            xel.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return doc.InnerXml
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        ' Reads the inner xml of a node
        Try
            Dim doc As New XmlDocument
            doc.XmlResolver = Nothing
            doc.LoadXml(Str)
            Dim nodeList As XmlNodeList
            nodeList = doc.GetElementsByTagName(TagName)
            If nodeList.Count > 0 Then
                Return nodeList(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Hidden Variable Splitting"
    ' Returnes the option in the hidden variable of PgeQryStrngHdn(HdnPageQryStrVal.Value)which needs to be separated by |
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim menuinfo(4) As String
            menuinfo = Split(Value, "|")
            If (menuinfo.Length >= ForMenuOrScreenOrPathOrRights) Then Return menuinfo(ForMenuOrScreenOrPathOrRights - 1)
            Return ""
        Catch
            Throw
        End Try
    End Function
#End Region
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim stUnAuth(2) As String, strUnqSsnId As String
            strUnqSsnId = Session("UNQID")
            stUnAuth = objUIFunctions.FnGetUnAuthorizedId(strUnqSsnId, MenuId, KeyFields)
            Return stUnAuth
        Catch
            Throw
        End Try
    End Function
End Class
