Imports System.Web
Imports System.Xml
Imports WELNONOFRW.FRW
Imports WELNONOFRW

Partial Public Class UL_AssetsLiablities_View
    Inherits System.Web.UI.Page
#Region "Declarations"

#End Region ''Declrations

#Region " Toolbar"


    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try
            Dim StrAcr As String
            Dim StrMenuId As String
            Dim StrScrId As String
            Dim StrPageMptVal As String

            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrPageMptVal = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim() = "G" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "G")
                    'selection action
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" + StrAcr + "&MID=" + StrMenuId + "&SCR=" + StrScrId + "&MPT=" + StrPageMptVal + "&CHILD=" + "YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" + StrAcr + "&MID=" + StrMenuId + "&SCR=" + StrScrId + "&MPT=" + StrPageMptVal, False)
                    End If

                Else
                    '  and then call populate method
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim() = "H" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "H")
                    'selection action
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" + StrAcr + "&MID=" + StrMenuId + "&SCR=" + StrScrId + "&MPT=" + StrPageMptVal + "&CHILD=" + "YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" + StrAcr + "&MID=" + StrMenuId + "&SCR=" + StrScrId + "&MPT=" + StrPageMptVal, False)
                    End If
                Else
                    '  and then call populate method
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim() = "U" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" + StrAcr + "&MID=" + StrMenuId + "&SCR=" + StrScrId + "&MPT=" + StrPageMptVal + "&CHILD=" + "YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" + StrAcr + "&MID=" + StrMenuId + "&SCR=" + StrScrId + "&MPT=" + StrPageMptVal, False)
                    End If
                Else
                    '  and then call populate method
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

#Region "Respond To Tool Bar Events"

    Private Function FnGetIt()
        Try


            Dim StrGetIt As String
            Dim ColnGetItData As Collection
            Dim StrPageFrmRef As String

            StrGetIt = Request.Form("txtGetIt").ToUpper

            ColnGetItData = New Collection

            ColnGetItData = objUIFunctions.FnGetItCommon(StrGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(ColnGetItData) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"
            If ColnGetItData("HasValues") = -1 Then
                StrPageFrmRef = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = (ColnGetItData("MnuId") + "|")
                HdnPageQryStrVal.Value += ColnGetItData("ScreenId") + "|"
                HdnPageQryStrVal.Value += ColnGetItData("MenuPath") + "|"
                HdnPageQryStrVal.Value += (ColnGetItData("AccessRights"))
                Session.Item(ColnGetItData("ScreenId") & "CALLED") = ColnGetItData("ScrAcronym") + StrSeperator
                Session.Item(ColnGetItData("ScreenId") & "CALLED") +=
                    ColnGetItData("ScrType") + StrSeperator
                Session.Item(ColnGetItData("ScreenId") & "CALLED") +=
                    ColnGetItData("Mode") + StrSeperator
                Session.Item(ColnGetItData("ScreenId") & "CALLED") += ColnGetItData("KeyFields")

                Session.Item(ColnGetItData("ScreenId") & "PrntTlBarAXN") = ColnGetItData("Mode")
                If ColnGetItData("SplitLength") > 1 Then
                    Select Case UCase(ColnGetItData("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", ColnGetItData("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", ColnGetItData("PageType"))
                        Case Else
                            Response.Redirect(ColnGetItData("PageType"), False)
                    End Select
                Else
                    Response.Redirect(ColnGetItData("PageType"), False)
                End If
                HdnPageQryStrVal.Value = StrPageFrmRef
            End If
        Catch

            Throw
        End Try

    End Function

#End Region

#End Region '#Region " Toolbar"

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim IntCtr, IntMax As Integer
            Dim OldValue As Object

            IntMax = UBound(ColnEntVar)
            For IntCtr = 0 To IntMax
                If ColnEntVar(IntCtr)("NAME") = ItemName Then
                    OldValue = ColnEntVar(IntCtr)("INNERTEXT")
                    ColnEntVar(IntCtr).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(IntCtr).Add(OldValue + ItemValue, "INNERTEXT", Nothing, Nothing)
                    Else
                        ColnEntVar(IntCtr).Add(ItemValue, "INNERTEXT", Nothing, Nothing)
                    End If
                End If
            Next
        Catch

            Throw
        End Try

    End Function

    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try

            Dim IntCtr, IntMax As Integer
            Dim StrOutPut As String
            StrOutPut = ""
            If Not IsNothing(ColnEntVar) Then
                IntMax = UBound(ColnEntVar)
                For IntCtr = 0 To IntMax
                    If ColnEntVar(IntCtr)("NAME") = ItemName Then
                        StrOutPut = ColnEntVar(IntCtr)("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
            Return StrOutPut
        Catch
            Throw
        End Try

    End Function


    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XDoc As New XmlDocument
            Dim XPSet As Xml.XmlNode
            XDoc.LoadXml(StrXML)
            XPSet = XDoc.SelectSingleNode("ERRMSG")
            If XPSet.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch

            Throw
        End Try

    End Function


    Private Function FnMsgBoxSettings(ByVal XDoc As Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim MsgBoxSet As Xml.XmlElement
            MsgBoxSet = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = MsgBoxSet("BTNTYPE").InnerText
            StrDefFocus = MsgBoxSet("DEFFOCUS").InnerText
            StrDefEvent = MsgBoxSet("DEFEVENT").InnerText
            MsgBoxSet = Nothing
        Catch

            Throw
        End Try

    End Function


    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim DefEvent, BtnType, DefFocus, StrScrType As String
            Dim XDoc As New XmlDocument
            Dim XSet As XmlNode
            XDoc.LoadXml(StrRtnErrMsg)
            XSet = XDoc.SelectSingleNode("ERRMSG")

            If XSet.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, BtnType, DefFocus, DefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "CN", "AP"
                        BtnType = "ok"
                        DefFocus = "ok"
                        DefEvent = "ok"
                    Case "C", "A", "E"
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", " Do You Want to Continue? ")
                            BtnType = "yesno"
                            DefFocus = "yes"
                            DefEvent = "no"
                        Else
                            BtnType = "ok"
                            DefFocus = "ok"
                            DefEvent = "ok"
                        End If
                End Select
            End If
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                Dim StrScript As String
                StrScript = "<SCRIPT language='javascript'>" + "FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & BtnType & "', " & "'Alert',true,'" & DefFocus & "','" & DefEvent & "');"

                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrScript = StrScript + "FnAfterTBaction('" + Trim(StrScrType) + "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        StrScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrScript = StrScript + "objTB.Build('" + Trim(StrScrType) + "');" + "objTB.fnChangeTBBtn('" + Trim(StrScrType) + "');"
                End If

                StrScript = StrScript + "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrScript)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch

            Throw
        End Try

    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try


            Dim XDoc As New XmlDocument
            Dim XEle As XmlElement
            XDoc.LoadXml(XMLStr)
            XEle = XDoc.GetElementsByTagName(TagName).Item(0)
            XEle.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return XDoc.InnerXml
        Catch

            Throw
        End Try

    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try


            Dim xdoc As New XmlDocument
            Dim xNds As XmlNodeList
            xdoc.LoadXml(Str)
            xNds = xdoc.GetElementsByTagName(TagName)
            If xNds.Count > 0 Then
                Return xNds(0).InnerXml
            Else
                Return ""
            End If
        Catch

            Throw
        End Try

    End Function

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try


            Dim ArrValues(4) As String
            ArrValues = Split(Value, "|")
            If ArrValues.Length >= ForMenuOrScreenOrPathOrRights Then
                Return ArrValues(ForMenuOrScreenOrPathOrRights - 1)
            End If
            Return ""
        Catch

            Throw
        End Try

    End Function

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try


            Dim StrUnAuthId(2) As String
            Dim StrUnqId As String = Session("UNQID")
            StrUnAuthId = objUIFunctions.FnGetUnAuthorizedId(StrUnqId, MenuId, KeyFields)

            Return StrUnAuthId
        Catch

            Throw
        End Try

    End Function

    Private Function FnInitScrSessions()
        Try


            Dim StrHdnVal As String
            StrHdnVal = HdnPageQryStrVal.Value
            If Not (Request.QueryString("MID") = "") Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") + "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrHdnVal, 1) + "|"
            End If
            If Not (Request.QueryString("SCR") = "") Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrHdnVal, 2) + "|"
            End If
            If Not (Request.QueryString("MPT") = "") Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrHdnVal, 3) + "|"
            End If
            If Not (Request.QueryString("ACR") = "") Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrHdnVal, 4)
            End If
            If Not (FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) = "") Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch

            Throw
        End Try

    End Function

End Class
