Imports System.Web.SessionState
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Net.Mail
Imports System.Web
Imports System.Math
Imports ProcBase
Imports ProcFrame
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.Page
Imports WELNONOFRW.FRW
Imports System.Data.OleDb
Imports System.Collections.ObjectModel
Imports System.Web.Security
Imports System.Xml
Imports TTUtils
Imports WELNONOFRW.FRW.TTAudittrail
Imports OM_CustInfo.OM_RefinanceClosure
Imports DAL_CustInfo.DAL_RefinanceClosure
Imports System.Web.Script.Services
Imports System.Web.Services


Partial Public Class UL_RefinanceClosure
    Inherits System.Web.UI.Page


#Region "Application Fucntions"
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrAcr As String
            Dim StrScr As String
            Dim StrMPT As String
            Dim StrMenu As String
            StrMenu = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim = "G" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then    'if Opr Tag is V froward the call to other page
                    Session.Add(StrScr & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenu & "&SCR=" & StrScr & "&MPT=" & StrMPT & _
                                                            "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenu & "&SCR=" & StrScr & "&MPT=" & StrMPT, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then    'if Opr Tag is V froward the call to other page
                    Session.Add(StrScr & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenu & "&SCR=" & StrScr & "&MPT=" & StrMPT & _
                                                            "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenu & "&SCR=" & StrScr & "&MPT=" & StrMPT, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then    'if Opr Tag is V froward the call to other page
                    Session.Add(StrScr & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenu & "&SCR=" & StrScr & "&MPT=" & StrMPT & _
                                                            "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMenu & "&SCR=" & StrScr & "&MPT=" & StrMPT, False)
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
            Dim StrGetItVal As String = Request.Form("txtGetIt").ToUpper
            Dim objColn As New Collection
            objColn = objUIFunctions.FnGetItCommon(StrGetItVal, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(objColn) Then : SetFocus("txtGetIt") : Exit Function : End If
            Session("BtnTriggered") = "btnGetIt"
            If objColn("HasValues") = -1 Then       'if menu, scr and rights populated
                Dim StrOldMnuScrVal As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = objColn("MnuId") + "|"
                HdnPageQryStrVal.Value += objColn("ScreenId") + "|"
                HdnPageQryStrVal.Value += objColn("MenuPath") + "|"
                HdnPageQryStrVal.Value += objColn("AccessRights")
                Session(objColn("ScreenId") & "CALLED") = objColn("ScrAcronym") + StrSeperator        'set the session veriable for targeted screen
                Session(objColn("ScreenId") & "CALLED") += objColn("ScrType") + StrSeperator
                Session(objColn("ScreenId") & "CALLED") += objColn("Mode") + StrSeperator
                Session(objColn("ScreenId") & "CALLED") += objColn("KeyFields")
                Session(objColn("ScreenId") & "PrntTlBarAXN") = objColn("Mode")
                If objColn("SplitLength") > 1 Then     ' if item has two parts ie.., screen & Option
                    Select Case UCase(objColn("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", objColn("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", objColn("PageType"))
                        Case Else
                            Response.Redirect(objColn("PageType"), False)
                    End Select
                Else   'if only screen name, open the screen with acceptrej screen
                    Response.Redirect(objColn("PageType"), False)
                End If
                HdnPageQryStrVal.Value = StrOldMnuScrVal
            End If
        Catch
            Throw
        End Try
    End Function
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim IntLoop As Integer
            Dim StrOldVal As Object
            For IntLoop = 0 To UBound(ColnEntVar)
                If ColnEntVar(IntLoop).Item("NAME") = ItemName Then
                    StrOldVal = ColnEntVar(IntLoop).Item("INNERTEXT")
                    ColnEntVar(IntLoop).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(IntLoop).Add(StrOldVal + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(IntLoop).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim IntLoop As Integer
            Dim StrOldVal As String = ""
            If Not IsNothing(ColnEntVar) Then
                For IntLoop = 0 To UBound(ColnEntVar)
                    If ColnEntVar(IntLoop).Item("NAME") = ItemName Then
                        StrOldVal = ColnEntVar(IntLoop).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
            Return StrOldVal
        Catch
            Throw
        End Try
    End Function
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim xDoc As New XmlDocument
            Dim objErrNode As XmlNode
            Dim objNdLst As XmlNodeList
            xDoc.XmlResolver = Nothing
            xDoc.LoadXml(StrXML)
            objErrNode = xDoc.SelectSingleNode("ERRMSG")
            objNdLst = objErrNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']")
            If objNdLst.Count > 0 Then
                Return True
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim objErrNode As XmlElement
            objErrNode = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = objErrNode("BTNTYPE").InnerText
            StrDefFocus = objErrNode("DEFFOCUS").InnerText
            StrDefEvent = objErrNode("DEFEVENT").InnerText
            objErrNode = Nothing
        Catch
            Throw
        End Try
    End Function
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim xDoc As New XmlDocument
            Dim objErrNode As XmlNode
            Dim strTemp As String
            Dim strDefEvent As String
            Dim strDefFocus As String
            Dim strBtnType As String
            xDoc.XmlResolver = Nothing
            xDoc.LoadXml(StrRtnErrMsg)
            objErrNode = xDoc.SelectSingleNode("ERRMSG")
            If objErrNode.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(xDoc, strBtnType, strDefFocus, strDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D"
                    Case "N", "M", "R", "H", "G", "U", "PB", "Z", "CN", "AP"
                        strBtnType = "ok"
                        strDefFocus = "ok"
                        strDefEvent = "ok"
                    Case "C", "A", "E"
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", " Do You Want to Continue? ")
                            strBtnType = "yesno"
                            strDefFocus = "yes"
                            strDefEvent = "no"
                        Else
                            strBtnType = "ok"
                            strDefFocus = "ok"
                            strDefEvent = "ok"
                        End If
                End Select
            End If
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else
                strTemp = "<SCRIPT language='javascript'>" & _
                            "FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & strBtnType & _
                            "', 'Alert',true,'" & strDefFocus & "','" & strDefEvent & "');"
                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    Dim strScrType As String
                    If Not ViewState("ScrType") = Nothing Then
                        strScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            strScrType = "Y"
                        Else
                            strScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(strScrType)
                    strTemp = strTemp & "FnAfterTBaction('" & Trim(strScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ToolTxt.Value = ViewState("PreTBAction")

                    Dim strScrType As String
                    If Not ViewState("ScrType") = Nothing Then
                        strScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            strScrType = "Y"
                        Else
                            strScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(strScrType)
                    strTemp = strTemp & "objTB.Build('" & Trim(strScrType) & "');" _
                    & "objTB.fnChangeTBBtn('" & Trim(strScrType) & "');"
                End If
                strTemp = strTemp & "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", strTemp)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim xDoc As New XmlDocument
            xDoc.XmlResolver = Nothing
            xDoc.LoadXml(XMLStr)
            Dim node As XmlElement
            node = xDoc.GetElementsByTagName(TagName).Item(0)
            node.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return xDoc.InnerXml
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim xDoc As New XmlDocument
            xDoc.XmlResolver = Nothing
            xDoc.LoadXml(Str)
            Dim objNdLst As XmlNodeList
            objNdLst = xDoc.GetElementsByTagName(TagName)
            If objNdLst.Count > 0 Then
                Return objNdLst(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrArr(4) As String
            StrArr = Split(Value, "|")
            If StrArr.Length >= ForMenuOrScreenOrPathOrRights Then
                Return StrArr(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrRtn(2) As String
            Dim UNQID As String = Session("UNQID")
            StrRtn = objUIFunctions.FnGetUnAuthorizedId(UNQID, MenuId, KeyFields)
            Return StrRtn
        Catch
            Throw
        End Try
    End Function
    Private Function FnInitScrSessions()
        Try
            Dim StrOldPageHdnVal As String
            StrOldPageHdnVal = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then HdnPageQryStrVal.Value = Request.QueryString("MID") + "|" Else HdnPageQryStrVal.Value = FnRetPageHdnVal(StrOldPageHdnVal, 1) + "|"
            If Request.QueryString("SCR") <> "" Then HdnPageQryStrVal.Value += Request.QueryString("SCR") + "|" Else HdnPageQryStrVal.Value += FnRetPageHdnVal(StrOldPageHdnVal, 2) + "|"
            If Request.QueryString("MPT") <> "" Then HdnPageQryStrVal.Value += Request.QueryString("MPT") + "|" Else HdnPageQryStrVal.Value += FnRetPageHdnVal(StrOldPageHdnVal, 3) + "|"
            If Request.QueryString("ACR") <> "" Then HdnPageQryStrVal.Value += Request.QueryString("ACR") Else HdnPageQryStrVal.Value += FnRetPageHdnVal(StrOldPageHdnVal, 4)
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
