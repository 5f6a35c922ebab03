Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml
Imports System.Web
Imports System.Web.Caching
Imports System.Web.HttpContext
Imports WELNONO.FRW.TTDeveloper
Imports System.Data.DataRow
Imports System.Web.Services
Imports CustInfo.OM.OM_Buss
Imports DAL_CustInfo
Imports WELNONOFRW.FRW
Partial Public Class UL_CustomerMob_Upt
    Inherits System.Web.UI.Page



#Region "Grid Functions"


#End Region

#Region "Toolbar Functions"

#Region "Toolbar Actions Code"

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try

            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strMenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrAcessRights As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            Select Case ToolTxt.Value.Trim
                Case "G"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add((StrScrId & "CALLED"), "G")
                        FnChangeColValues("evOprtnTag", "G")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcessRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcessRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "G")
                        ProcGetDraftAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If

                Case "H"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add((StrScrId & "CALLED"), "H")
                        FnChangeColValues("evOprtnTag", "H")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcessRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcessRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If


                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add((StrScrId & "CALLED"), "U")
                        FnChangeColValues("evOprtnTag", "U")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcessRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcessRights & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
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

#End Region

#Region "GetIt"
    Private Function FnGetIt()
        Try
            Dim StrItemText As String = Request.Form("txtGetIt").ToUpper()

            Dim Temp As New Collection
            Temp = objUIFunctions.FnGetItCommon(StrItemText, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(Temp) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session.Item("BtnTriggered") = "btnGetIt"
            If Temp("HasValues") = -1 Then
                Dim strTemphdnval As String = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = Temp("MnuId") + "|"
                HdnPageQryStrVal.Value += Temp("ScreenId") + "|"
                HdnPageQryStrVal.Value += Temp("MenuPath") + "|"
                HdnPageQryStrVal.Value += Temp("AccessRights")


                Session.Item(Temp("ScreenId") & "CALLED") = Temp("ScrAcronym") + StrSeperator
                Session.Item(Temp("ScreenId") & "CALLED") += Temp("ScrType") + StrSeperator
                Session.Item(Temp("ScreenId") & "CALLED") += Temp("Mode") + StrSeperator
                Session.Item(Temp("ScreenId") & "CALLED") += Temp("KeyFields")

                Session.Item(Temp("ScreenId") & "PrntTlBarAXN") = Temp("Mode")
                If Temp("SplitLength") > 1 Then
                    Select Case UCase(Temp("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", Temp("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", Temp("PageType"))
                        Case Else
                            Response.Redirect(Temp("PageType"), False)

                    End Select
                Else
                    Response.Redirect(Temp("PageType"), False)
                End If
                HdnPageQryStrVal.Value = strTemphdnval

            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "FnChangeColValues"

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim iCnt As Integer
            For iCnt = 0 To UBound(ColnEntVar)
                If ColnEntVar(iCnt).Item("NAME") = ItemName Then
                    Dim TmpVal
                    TmpVal = ColnEntVar(iCnt).Item("INNERTEXT")
                    ColnEntVar(iCnt).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(iCnt).Add(TmpVal + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(iCnt).Add(ItemValue, "INNERTEXT")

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
        Try
            FnRtnColValue = ""
            Dim iCnt As Integer
            If Not IsNothing(ColnEntVar) Then
                For iCnt = 0 To UBound(ColnEntVar)
                    If ColnEntVar(iCnt).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(iCnt).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#End Region


#Region "CSEvent"
    '***************************************************************************
    ' Purpose       : This Funaction is basically to show Msg Page In Case Of Exception.
    '                 For All Information Like Message Title, Buttons
    '                 Default Focuse, Default Event, Messge Text etc. Will be Retrived 
    '                 From Xml Error Meesage Variable.
    ' Parameter(s)  : Action(Tool Action), AfterTbAction ( True if after successful procedure execution and no error returned.
    '                 Used in case of new record, false used where we need to show msg or validation.)
    '***************************************************************************

#End Region

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim StrRtnMsg As String
            Dim Xdoc As New XmlDocument
            Xdoc.XmlResolver = Nothing
            Xdoc.LoadXml(StrRtnErrMsg)
            Dim xNdDoc As XmlNode
            xNdDoc = Xdoc.SelectSingleNode("ERRMSG")
            Dim StrBtnTye, StrDefFocus, StrDefEvent, StrChildMsg, StrHdnScrTyp As String
            Dim blnExcepType As Boolean
            If xNdDoc.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(Xdoc, StrBtnTye, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R"
                        StrBtnTye = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "H", "G", "U", "PB", "Z", "AP"
                        StrBtnTye = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "P"
                        StrBtnTye = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        blnExcepType = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If blnExcepType = True Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnTye = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnTye = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                    Case "CN"
                        If blnHasChildPage Then
                            StrChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnTye = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "yes"
                        Else
                            StrBtnTye = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                End Select
            End If
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
                Exit Function
            End If

            StrRtnMsg = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & HttpUtility.JavaScriptStringEncode(StrBtnTye) & "', 'Alert',true,'" & HttpUtility.JavaScriptStringEncode(StrDefFocus) & "','" & HttpUtility.JavaScriptStringEncode(StrDefEvent) & "','" & HttpUtility.JavaScriptStringEncode(StrChildMsg) & "');"

            If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then

                If Not Me.ViewState("ScrType") = Nothing Then
                    StrHdnScrTyp = Me.ViewState("ScrType")
                Else
                    If blnHasChildPage Then
                        StrHdnScrTyp = "Y"
                    Else
                        StrHdnScrTyp = "N"
                    End If
                End If
                HdnScrType.Value = Trim(StrHdnScrTyp)

                StrRtnMsg = StrRtnMsg + "FnAfterTBaction('" + Trim(StrHdnScrTyp) + "');"
            ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                ToolTxt.Value = Me.ViewState("PreTBAction")
                If Not Me.ViewState("ScrType") = Nothing Then
                    StrHdnScrTyp = Me.ViewState("ScrType")
                Else
                    If blnHasChildPage Then
                        StrHdnScrTyp = "Y"
                    Else
                        StrHdnScrTyp = "N"
                    End If
                End If
                HdnScrType.Value = Trim(StrHdnScrTyp)
                StrRtnMsg = StrRtnMsg + "objTB.Build('" + Trim(StrHdnScrTyp) + "');objTB.fnChangeTBBtn('" + Trim(StrHdnScrTyp) + "');"
            End If

            StrRtnMsg = StrRtnMsg + "</SCRIPT>"
            RegisterStartupScript("ErrorMsg", StrRtnMsg)
            ViewState.Item("StrRtnErrMsg") = StrRtnErrMsg
        Catch
            Throw
        End Try
    End Function

#Region "Xml Function"

    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim IntCount As Integer
        Dim xNdDoc As XmlNode
        Try
            Dim Xdoc As New XmlDocument
            Xdoc.XmlResolver = Nothing
            Xdoc.LoadXml(StrXML)
            xNdDoc = Xdoc.SelectSingleNode("ERRMSG")
            IntCount = xNdDoc.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If IntCount > 0 Then FnIsMsgTypeExist = True
        Catch
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim xmldoc As XmlDocument
            xmldoc = New XmlDocument
            xmldoc.XmlResolver = Nothing
            xmldoc.LoadXml(XMLStr)
            Dim element As XmlElement
            element = xmldoc.GetElementsByTagName(TagName).Item(0)
            element.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return xmldoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XmlDoc As XmlDocument
            Dim NodeLs As XmlNodeList
            XmlDoc = New XmlDocument
            XmlDoc.XmlResolver = Nothing
            XmlDoc.LoadXml(Str)
            NodeLs = XmlDoc.GetElementsByTagName(TagName)
            If NodeLs.Count > 0 Then
                Return NodeLs.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Screen Notes"
    '-----------------------------------------------------------------------------------------------
    '   Function Name               :  FnMsgBoxSettings
    '   Parameters                  :  XDoc                 XML Document
    '                                  StrBtnType           Msg Button type
    '                                  StrDefFocus          Msg Def Focus
    '                                  StrDefEvent          Msg Def Event
    '   Function Purpose            :  Gets MsgSet value
    '-----------------------------------------------------------------------------------------------
#End Region

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Dim xeMsgSet As XmlElement

        Try
            xeMsgSet = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = xeMsgSet.Item("BTNTYPE").InnerText
            StrDefFocus = xeMsgSet.Item("DEFFOCUS").InnerText
            StrDefEvent = xeMsgSet.Item("DEFEVENT").InnerText
            xeMsgSet = Nothing
        Catch
            Throw
        End Try
    End Function


#Region "ButtonAction"

#Region "GetUnauthorisedInformation"

#End Region

#End Region

#Region "Hidden Page Value"
    ''---------------------------------------------------------------------------
    ''   Function Name       :   FnRetPageHdnVal
    ''   Parameters          :   Value That needs to returned
    ''   Function Purpose    :   Returns Values of Hidden Page
    ''---------------------------------------------------------------------------
#End Region

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Dim StrHdnVal() As String
        Try
            StrHdnVal = New String(4) {}

            StrHdnVal = Split(Value, "|")
            If StrHdnVal.Length >= ForMenuOrScreenOrPathOrRights Then

                Return StrHdnVal(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If

        Catch
            Throw
        End Try

    End Function

#Region "GetUnAuthorized"
#End Region

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Dim ArrTemp() As String
        Dim StrUnqId As String
        Try
            ArrTemp = New String(2) {}
            StrUnqId = Session("UNQID")
            ArrTemp = objUIFunctions.FnGetUnAuthorizedId(StrUnqId, MenuId, KeyFields)

            Return ArrTemp
        Catch
            Throw
        End Try

    End Function

#Region "History"
#End Region

End Class
