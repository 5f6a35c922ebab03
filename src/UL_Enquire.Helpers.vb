Imports System
Imports System.Collections.Generic
Imports System.Xml

Partial Public Class UL_Enquire
    Inherits System.Web.UI.Page

#Region "Page Validation"


#End Region

#Region "Tool bar Action"
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim MnuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim MPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim AccRights As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim = "G" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(ScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & MPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & MPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf ToolTxt.Value.Trim = "H" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(ScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")

                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & MPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & MPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf ToolTxt.Value.Trim = "U" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(ScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & MPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & AccRights & "&MID=" & MnuId & "&SCR=" & ScrId & "&MPT=" & MPath & "&SCRTYP=" & StrScrType, False)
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

#Region "GetItFunction"
    Private Function FnGetIt()
        Try
            Dim MenuPath As String
            Dim StrGetItID As String
            StrGetItID = Request.Form("txtGetIt").ToUpper()
            Dim tempColl As Collection
            tempColl = New Collection
            tempColl = objUIFunctions.FnGetItCommon(StrGetItID, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))

            If IsNothing(tempColl) Then
                SetFocus("txtGetIt")
                Exit Function
            Else
                Session("BtnTriggered") = "btnGetIt"
                If tempColl("HasValues") = -1 Then
                    MenuPath = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = tempColl("MnuId") + "|"
                    HdnPageQryStrVal.Value += tempColl("ScreenId") + "|"
                    HdnPageQryStrVal.Value += tempColl("MenuPath") + "|"
                    HdnPageQryStrVal.Value += tempColl("AccessRights")
                    Session(tempColl("ScreenId") & "CALLED") = tempColl("ScrAcronym") + StrSeperator
                    Session(tempColl("ScreenId") & "CALLED") += tempColl("ScrType") + StrSeperator
                    Session(tempColl("ScreenId") & "CALLED") += tempColl("Mode") + StrSeperator
                    Session(tempColl("ScreenId") & "CALLED") += tempColl("KeyFields")
                    Session(tempColl("ScreenId") & "PrntTlBarAXN") = tempColl("Mode")
                    If tempColl("SplitLength") > 1 Then
                        Select Case UCase(tempColl("ScrType"))
                            Case "EV"
                                Session("evScrType") = "EV"
                                RegisterStartupScript("OpenNewWindow", tempColl("PageType"))
                            Case "N"
                                RegisterStartupScript("OpenNewWindow", tempColl("PageType"))
                            Case Else
                                Response.Redirect(tempColl("PageType"), False)
                        End Select
                    Else
                        Response.Redirect(tempColl("PageType"), False)
                    End If
                    HdnPageQryStrVal.Value = MenuPath
                End If
            End If
        Catch
            Throw
        End Try

    End Function
#End Region

#Region "Change Collection Values"
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim counti As Integer
            Dim ValueExists As Object
            For counti = 0 To UBound(ColnEntVar)
                If ColnEntVar(counti)("NAME") = ItemName Then
                    ValueExists = ColnEntVar(counti)("INNERTEXT")
                    ColnEntVar(counti).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(counti).Add(ValueExists + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(counti).Add(ItemValue, "INNERTEXT")
                    End If

                End If
            Next
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Return Value of a Given Element"
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            Dim counti As Integer
            If Not IsNothing(ColnEntVar) Then
                For counti = 0 To UBound(ColnEntVar)
                    If ColnEntVar(counti)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(counti)("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Is MessageExist"
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim XDoc As XmlDocument
        Dim ErrNode As XmlNode
        Dim MsgCount As Integer
        Try
            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            ErrNode = XDoc.SelectSingleNode("ERRMSG")
            MsgCount = ErrNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If MsgCount > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)

        Try
            Dim MsgBox As XmlElement
            MsgBox = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = MsgBox("BTNTYPE").InnerText
            StrDefFocus = MsgBox("DEFFOCUS").InnerText
            StrDefEvent = MsgBox("DEFEVENT").InnerText
            MsgBox = Nothing
        Catch
            Throw
        End Try

    End Function

#Region "Show Msg Page"
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim ErrorDOM As XmlDocument
            Dim ErrNode As XmlNode
            Dim BtnType As String
            Dim DefEvnt As String
            Dim DefFocus As String
            Dim StrScript As String
            Dim strCurScrType As String
            Dim StrChildMsg As String

            ErrorDOM = New XmlDocument
            ErrorDOM.XmlResolver = Nothing
            ErrorDOM.LoadXml(StrRtnErrMsg)

            ErrNode = ErrorDOM.SelectSingleNode("ERRMSG")
            If ErrNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(ErrorDOM, BtnType, DefFocus, DefEvnt)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        BtnType = "ok"
                        DefFocus = "ok"
                        DefEvnt = "ok"
                    Case "C", "A", "E"
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            BtnType = "yesno"
                            DefFocus = "yes"
                            DefEvnt = "no"
                        Else
                            BtnType = "ok"
                            DefFocus = "ok"
                            DefEvnt = "ok"
                        End If
                    Case "CN"
                        If blnHasChildPage Then
                            StrChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            BtnType = "yesno"
                            DefFocus = "yes"
                            DefEvnt = "yes"
                        Else
                            BtnType = "ok"
                            DefFocus = "ok"
                            DefEvnt = "ok"
                        End If
                End Select
            End If
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                StrScript = "<SCRIPT language='javascript'>" + "FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & BtnType & "', 'Alert',true,'" & DefFocus & "','" & DefEvnt & "','" + HttpUtility.JavaScriptStringEncode(StrChildMsg) + "');"
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    If ViewState("ScrType") <> Nothing Then
                        strCurScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            strCurScrType = "Y"
                        Else
                            strCurScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(strCurScrType)
                    StrScript = StrScript + "FnAfterTBaction('" & Trim(strCurScrType) & "');"
                Else
                    If FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
                        ToolTxt.Value = ViewState("PreTBAction")
                        If ViewState("ScrType") <> Nothing Then
                            strCurScrType = ViewState("ScrType")
                        Else
                            If blnHasChildPage Then
                                strCurScrType = "Y"
                            Else
                                strCurScrType = "N"
                            End If
                        End If
                        HdnScrType.Value = Trim(strCurScrType)
                        StrScript = StrScript + "objTB.Build('" & Trim(strCurScrType) & "');objTB.fnChangeTBBtn('" & Trim(strCurScrType) & "');"
                    End If
                End If
                StrScript = StrScript + "</SCRIPT>"
                Page.RegisterStartupScript("ErrorMsg", StrScript)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "SetTagValue"
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim RootDOM As New XmlDocument
        Dim tnode As XmlElement

        Try
            RootDOM.XmlResolver = Nothing
            RootDOM.LoadXml(XMLStr)
            tnode = CType(RootDOM.GetElementsByTagName(TagName).Item(0), Xml.XmlElement)
            tnode.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            Return RootDOM.InnerXml
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "GetTagValue"
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim RootDOM As New XmlDocument
        Dim nodeList As XmlNodeList
        Try
            RootDOM.XmlResolver = Nothing
            RootDOM.LoadXml(Str)
            nodeList = RootDOM.GetElementsByTagName(TagName)
            If nodeList.Count > 0 Then
                FnGetTagValue = nodeList.Item(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnRetPathValue"
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Dim strval() As String = New String(4) {}
        Try
            strval = Split(Value, "|")
            If strval.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = strval(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrUnAuthVal(2) As String
            Dim strUnqId As String = Session("UNQID")
            StrUnAuthVal = objUIFunctions.FnGetUnAuthorizedId(strUnqId, MenuId, KeyFields)
            Return StrUnAuthVal
        Catch
            Throw
        End Try
    End Function
End Class
