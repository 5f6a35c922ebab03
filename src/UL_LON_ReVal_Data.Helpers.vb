Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.UI
Imports System.Web.Security
Imports System.Xml
Imports System.xml.Xsl
Imports System.Web.Mail
Imports WELNONOFRW.FRW.TTAudittrail
Imports System.Collections.Generic


Partial Public Class UL_LON_ReVal_Data
    Inherits System.Web.UI.Page
#Region "Variable Declartion Settings"
    'for audit trail

#End Region

#Region "Controls"
#End Region

#Region "GHU Functions"
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrMnuId As String, strAccessRights As String, StrMnuPath As String, StrScrId As String
                StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
                StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                StrMnuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                strAccessRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
                Select Case ToolTxt.Value.Trim
                    Case "G" 'Get draft
                        If blnFrmShowMsg = False Then
                            objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                        End If
                        If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", "G")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "G")
                        ProcGetDraftAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                    Case "H" 'History
                        If blnFrmShowMsg = False Then
                            objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                        End If
                        If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", "H")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "U" 'Get Unauthorised
                        If blnFrmShowMsg = False Then
                            objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                        End If
                        If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath, False)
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

#Region "Check For GetIt"
    Private Function FnGetIt()
        Try
            Dim StrUCaseVal As String = Request.Form("txtGetIt").ToUpper
            Dim ColGetIt As Collection
            ColGetIt = New Collection
            ColGetIt = objUIFunctions.FnGetItCommon(StrUCaseVal, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(ColGetIt) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"

            If ColGetIt("HasValues") = -1 Then
                Dim StrOldPageQryStrVal As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = ColGetIt("MnuId") + "|"
                HdnPageQryStrVal.Value += ColGetIt("ScreenId") + "|"
                HdnPageQryStrVal.Value += ColGetIt("MenuPath") + "|"
                HdnPageQryStrVal.Value += ColGetIt("AccessRights")

                Session.Item(ColGetIt("ScreenId") & "CALLED") = ColGetIt("ScrAcronym") + StrSeperator
                Session.Item(ColGetIt("ScreenId") & "CALLED") = Session.Item(ColGetIt("ScreenId") & "CALLED") + (ColGetIt("ScrType") + StrSeperator)

                Session.Item(ColGetIt("ScreenId") & "CALLED") = Session.Item(ColGetIt("ScreenId") & "CALLED") + (ColGetIt("Mode") + StrSeperator)
                Session.Item(ColGetIt("ScreenId") & "CALLED") = Session.Item(ColGetIt("ScreenId") & "CALLED") + ColGetIt("KeyFields")

                Session.Item(ColGetIt("ScreenId") & "PrntTlBarAXN") = ColGetIt("Mode")

                If ColGetIt("SplitLength") > 1 Then
                    Select Case UCase(ColGetIt("ScrType"))
                        Case "EV" 'Code for New PopUp Window
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", CStr(ColGetIt("PageType")))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", CStr(ColGetIt("PageType")))
                        Case Else
                            Response.Redirect(CStr(ColGetIt("PageType")), False)
                    End Select
                Else
                    Response.Redirect(CStr(ColGetIt("PageType")), False)
                End If
                HdnPageQryStrVal.Value = StrOldPageQryStrVal
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Change & Return Col Values in Col Array"

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim intCnt As Integer, intMax As Integer
            intMax = UBound(ColnEntVar)
            Dim strOld As Object
            For intCnt = 0 To intMax
                If ColnEntVar(intCnt)("NAME") = ItemName Then
                    strOld = ColnEntVar(intCnt)("INNERTEXT")
                    ColnEntVar(intCnt).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(intCnt).Add(strOld + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intCnt).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                Dim intCnt As Integer, intMax As Integer
                intMax = UBound(ColnEntVar)
                For intCnt = 0 To intMax
                    If ColnEntVar(intCnt)("NAME") = ItemName Then
                        FnRtnColValue = CStr(ColnEntVar(intCnt)("INNERTEXT"))
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "ShowMsgPage"
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim XDoc As XmlDocument
        Dim XEle As XmlNode
        Dim NodeCnt As Integer
        Try
            XDoc = New XmlDocument
            XDoc.LoadXml(StrXML)
            XEle = XDoc.SelectSingleNode("ERRMSG")
            NodeCnt = XEle.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If NodeCnt > 0 Then FnIsMsgTypeExist = True
        Catch
            Throw
        End Try
    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XEle As XmlElement
            XEle = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = XEle("BTNTYPE").InnerText
            StrDefFocus = XEle("DEFFOCUS").InnerText
            StrDefEvent = XEle("DEFEVENT").InnerText
            XEle = Nothing
        Catch
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim XDoc As XmlDocument
            Dim XEle As XmlNode

            Dim StrScript As String
            Dim StrBtnType As String, StrDefFocus As String, StrDefEvent As String
            Dim strScrType As String
            XDoc = New XmlDocument
            XDoc.LoadXml(StrRtnErrMsg)
            XEle = XDoc.SelectSingleNode("ERRMSG")

            If XEle.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "CN", "AP"
                        StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                    Case "C", "A", "E"
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) = True Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", " Do You Want to Continue? ")
                            StrBtnType = "yesno" : StrDefFocus = "yes" : StrDefEvent = "no"
                        Else
                            StrBtnType = "ok" : StrDefFocus = "ok" : StrDefEvent = "ok"
                        End If
                End Select
            End If

            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
                Exit Function
            End If

            StrScript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "');"

            If (AfterTbAction = True) And (FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True) Then
                If Not ViewState("ScrType") = Nothing Then
                    strScrType = CStr(ViewState("ScrType"))
                Else
                    If blnHasChildPage = True Then
                        strScrType = "Y"
                    Else
                        strScrType = "N"
                    End If
                End If
                HdnScrType.Value = Trim(strScrType)
                StrScript += "FnAfterTBaction('" & Trim(strScrType) & "');"
            ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
                ToolTxt.Value = CStr(ViewState("PreTBAction"))

                If Not ViewState("ScrType") = Nothing Then
                    strScrType = CStr(ViewState("ScrType"))
                Else
                    If blnHasChildPage = True Then
                        strScrType = "Y"
                    Else
                        strScrType = "N"
                    End If
                End If
                HdnScrType.Value = Trim(strScrType)
                StrScript += "objTB.Build('" & Trim(strScrType) & "');objTB.fnChangeTBBtn('" & Trim(strScrType) & "');"
            End If

            StrScript += "</SCRIPT>"
            RegisterStartupScript("ErrorMsg", StrScript)
            ViewState("StrRtnErrMsg") = StrRtnErrMsg
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Set Tag Values"
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Dim objXml As XmlDocument
        Dim objAddr As XmlElement
        Try
            objXml = New XmlDocument
            objXml.LoadXml(XMLStr)
            objAddr = objXml.GetElementsByTagName(TagName).Item(0)
            objAddr.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            FnSetTagValue = objXml.InnerXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Dim Xmlnodlst As XmlNodeList
        Dim objXml As XmlDocument
        Try
            objXml = New XmlDocument
            objXml.LoadXml(Str)
            Xmlnodlst = objXml.GetElementsByTagName(TagName)

            If Xmlnodlst.Count > 0 Then
                FnGetTagValue = Xmlnodlst.Item(0).InnerXml
            Else
                FnGetTagValue = ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Page Functions"
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim arrMnu_Scr_Path() As String
            ReDim arrMnu_Scr_Path(4)
            arrMnu_Scr_Path = Split(Value, "|")
            If arrMnu_Scr_Path.Length >= ForMenuOrScreenOrPathOrRights Then
                Return arrMnu_Scr_Path(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim UnAuthId(2) As String, UnqId As String
            UnqId = CStr(Session("UNQID"))
            UnAuthId = objUIFunctions.FnGetUnAuthorizedId(UnqId, MenuId, KeyFields)
            Return UnAuthId
        Catch
            Throw
        End Try
    End Function

    Private Function FnInitScrSessions() 'This fucntion sets Hidden Field's Value
        Try
            Dim MnuVal As String = HdnPageQryStrVal.Value
            If Not (Request.QueryString("MID") = "") Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                '--
                '-- Taking Earlier Set Values In Case Query String Has No Value
                '--
                HdnPageQryStrVal.Value = FnRetPageHdnVal(MnuVal, 1) & "|"
            End If

            If Not (Request.QueryString("SCR") = "") Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else
                '--
                '-- Taking Earlier Set Values In Case Query String Has No Value
                '--
                HdnPageQryStrVal.Value += FnRetPageHdnVal(MnuVal, 2) & "|"
            End If

            If Not (Request.QueryString("MPT") = "") Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else
                '--
                '-- Taking Earlier Set Values In Case Query String Has No Value
                '--
                HdnPageQryStrVal.Value += FnRetPageHdnVal(MnuVal, 3) & "|"
            End If

            If Not (Request.QueryString("ACR") = "") Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                '--
                '-- Taking Earlier Set Values In Case Query String Has No Value
                '--
                HdnPageQryStrVal.Value += FnRetPageHdnVal(MnuVal, 4)
            End If

            If Not (FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) = "") Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
