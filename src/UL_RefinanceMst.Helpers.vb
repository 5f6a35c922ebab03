Imports System
Imports Microsoft.VisualBasic
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Web

Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW
Partial Public Class UL_RefinanceMst
    Inherits System.Web.UI.Page
    Dim StrRtnErrMsg As String

    Dim ColnEntVar() As Collection
    Dim IsChildPage As Boolean

    Protected WithEvents btnGetIt As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtGetIt As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents ToolTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden


    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try
            Dim StrMnuId As String
            Dim StrScrId As String
            Dim StrMPathId As String
            Dim StrAcrCrr As String

            StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPathId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcrCrr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim() = "G" Then

                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), "Screen", CType(Session("evUsrId"), String), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft") 'AuditTrail Changes
                End If
                If (FnRtnColValue("evOprtnTag") = "V") Then

                    Session.Add(StrScrId + "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName + "?ACR=" & StrAcrCrr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPathId & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName + "?ACR=" & StrAcrCrr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPathId, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")

                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim() = "H" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), _
                    "Screen", CType(Session("evUsrId"), String), _
                    FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History") 'AuditTrail Changes
                End If

                If (FnRtnColValue("evOprtnTag") = "V") Then

                    Session.Add(StrScrId + "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName + "?ACR=" & StrAcrCrr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPathId & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName + "?ACR=" & StrAcrCrr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPathId, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")

                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim() = "U" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(CType(Session("UNQID"), String), _
                    "Screen", CType(Session("evUsrId"), String), _
                    FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised") 'AuditTrail Changes
                End If

                If (FnRtnColValue("evOprtnTag") = "V") Then
                    Session.Add(StrScrId + "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName + "?ACR=" & StrAcrCrr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPathId & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName + "?ACR=" & StrAcrCrr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMPathId, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U")

                    ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                End If 'End of eVOperationtag
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnGetIt()
        Try
            Dim StrGetIt As String
            Dim Result As Collection
            StrGetIt = Request.Form("txtGetIt").ToUpper
            Result = New Collection
            Result = objUIFunctions.FnGetItCommon(StrGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), CType(Session("evUsrId"), String), CType(Session("evJobRole"), String))
            If IsNothing(Result) Then
                SetFocus("txtGetIt")
                Exit Try
            End If
            Session("BtnTriggered") = "btnGetIt"
            If Result("HasValues") = -1 Then
                Dim curval As String
                curval = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = Result("MnuId") + "|"
                HdnPageQryStrVal.Value += Result("ScreenId") + "|"
                HdnPageQryStrVal.Value += Result("MenuPath") + "|"

                HdnPageQryStrVal.Value += Result("AccessRights")
                Session(Result("ScreenId") & "CALLED") = Result("ScrAcronym") + StrSeperator
                Session(Result("ScreenId") & "CALLED") += Result("ScrType") + StrSeperator
                Session(Result("ScreenId") & "CALLED") += Result("Mode") + StrSeperator
                Session(Result("ScreenId") & "CALLED") += Result("KeyFields")
                Session(Result("ScreenId") & "PrntTlBarAXN") = Result("Mode")

                If Result("SplitLength") > 1 Then
                    Select Case UCase(Result("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", Result("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", Result("PageType"))
                        Case Else
                            Response.Redirect(Result("PageType"), False)
                    End Select
                Else
                    Response.Redirect(Result("PageType"), False)
                End If

                HdnPageQryStrVal.Value = curval
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Dim Cnt As Integer
        Dim StrGetIt As Object
        Try
            For Cnt = 0 To UBound(ColnEntVar)
                If ColnEntVar(Cnt)("NAME") = ItemName Then
                    StrGetIt = ColnEntVar(Cnt)("INNERTEXT")
                    ColnEntVar(Cnt).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(Cnt).Add(StrGetIt + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(Cnt).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Dim Count, Cnt As Integer
        Try
            FnRtnColValue = ""
            If Not IsNothing(ColnEntVar) Then
                Count = UBound(ColnEntVar)
                For Cnt = 0 To Count
                    If ColnEntVar(Cnt)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(Cnt)("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function


    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Dim XDoc As New XmlDocument
        Dim XNd As XmlNode
        Dim Count As Integer
        Try
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            XNd = XDoc.SelectSingleNode("ERRMSG")
            Count = XNd.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If Count > 0 Then
                FnIsMsgTypeExist = True
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim MsgBoxSettings As XmlElement
            MsgBoxSettings = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = MsgBoxSettings.Item("BTNTYPE").InnerText
            StrDefFocus = MsgBoxSettings.Item("DEFFOCUS").InnerText
            StrDefEvent = MsgBoxSettings.Item("DEFEVENT").InnerText
            MsgBoxSettings = Nothing
        Catch
            Throw
        End Try
    End Function
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Dim XDoc As New XmlDocument
        Dim XNd As XmlNode
        Dim StrExecStr As String
        Dim StrDefEvent, StrBtnTyp, StrDefFocus As String
        Dim StrScrTyp As String
        Try
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            XNd = XDoc.SelectSingleNode("ERRMSG")
            If XNd.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnTyp, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "CN", "AP"

                        StrBtnTyp = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"

                    Case "C", "A", "E"
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then

                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", " Do You Want to Continue? ")
                            StrBtnTyp = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnTyp = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                End Select
            End If
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
                Exit Function
            End If
            StrExecStr = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnTyp & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "');"
            If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                If ViewState("ScrType") <> Nothing Then
                    StrScrTyp = ViewState("ScrType")
                Else

                    If blnHasChildPage Then
                        StrScrTyp = "Y"
                    Else
                        StrScrTyp = "N"
                    End If
                End If
                HdnScrType.Value = Trim(StrScrTyp)
                StrExecStr += "FnAfterTBaction('" & Trim(StrScrTyp) & "');"
            ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                ToolTxt.Value = ViewState("PreTBAction")
                If ViewState("ScrType") <> Nothing Then
                    StrScrTyp = ViewState("ScrType")
                Else

                    If blnHasChildPage Then
                        StrScrTyp = "Y"
                    Else
                        StrScrTyp = "N"
                    End If
                End If
                HdnScrType.Value = Trim(StrScrTyp)
                StrExecStr += "objTB.Build('" & Trim(StrScrTyp) & "');objTB.fnChangeTBBtn('" & Trim(StrScrTyp) & "');"
            End If
            StrExecStr += "</SCRIPT>"
            RegisterStartupScript("ErrorMsg", StrExecStr)
            ViewState("StrRtnErrMsg") = StrRtnErrMsg

        Catch
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim XDoc As New XmlDocument
            Dim XEle As XmlElement
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(XMLStr)
            XEle = XDoc.GetElementsByTagName(TagName).Item(0)
            XEle.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            FnSetTagValue = XDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XDoc As New XmlDocument
            Dim XNdLst As XmlNodeList
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(Str)
            XNdLst = XDoc.GetElementsByTagName(TagName)
            If XNdLst.Count > 0 Then
                FnGetTagValue = XNdLst.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrPageHdnVal(4) As String
            StrPageHdnVal = Split(Value, "|")
            If StrPageHdnVal.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = StrPageHdnVal(ForMenuOrScreenOrPathOrRights - 1)
            Else
                FnRetPageHdnVal = ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Dim StrRtnUnAuthId(2) As String
        Dim StrUnqID As String
        Try
            StrUnqID = Session("UNQID")
            StrRtnUnAuthId = objUIFunctions.FnGetUnAuthorizedId(StrUnqID, MenuId, KeyFields)
            Return StrRtnUnAuthId
        Catch
            Throw
        End Try
    End Function

    Private Function FnInitScrSessions()
        Try
            Dim StrPageHdnVal As String
            StrPageHdnVal = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") + "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrPageHdnVal, 1) + "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPageHdnVal, 2) + "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPageHdnVal, 3) + "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPageHdnVal, 4)
            End If
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If

        Catch
            Throw
        End Try
    End Function

End Class
