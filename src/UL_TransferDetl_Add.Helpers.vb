Imports WELNONOFRW.FRW.TTCommon
Imports WELNONOFRW.FRW.TTDescEditor
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTApplicationSettings
Imports System.Xml
Imports System.Web
Imports System.Web.Services
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONO.UI_Common
Imports WELNONO.DT_CommonFn
Imports WELNONO.UI_Functions
Imports System.Web.Script.Serialization
Imports System.Web.HttpUtility
Partial Public Class UL_TransferDetl_Add
    Inherits System.Web.UI.Page

    'AC---------------------------------- Strucure Definition  -----------------------------------------
    'AC--------------------------------- END of  Strucure Definition  ---------------------------------

    'AC------------------------------------------- web control definitions -----------------------------------------
    'AC-------------------------------------- web control definitions - END -----------------------------------------

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            'AC -------------------------- Variable Definition --------------------------
            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrScreenId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrRights As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            'AC -------------------------------- END of Variable Definition --------------------------

            If ToolTxt.Value.Trim() = "G" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScreenId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If

                Else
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
                    Session.Add(StrScreenId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else

                        Response.Redirect(StrAddPageName & "?ACR=" & StrRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If

                Else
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
                    Session.Add(StrScreenId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrRights & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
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

            'AC ---------------- Variable Declaration -------------------
            Dim objColGetIt As Collection
            Dim StrGetIt As String = Request.Form("txtGetIt").ToUpper
            objColGetIt = New Collection
            'AC --------------- End - Variable Declaration -------------------

            objColGetIt = objUIFunctions.FnGetItCommon(StrGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))


            'AC ------------- Check Given GetIt is Empty or Not and If error Throwing Messages at Client ------------
            If IsNothing(objColGetIt) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            'AC -------------- End- Check Given GetIt is Empty or Not and If error Throwing Messages at Client --------------
            Session("BtnTriggered") = "btnGetIt"
            'AC -------- Check Given Value is valid one If so Setting SessionVariable and Redirect other Errror or Warning Message Showing -------
            If objColGetIt.Item("HasValues") = -1 Then
                Dim StrPageQryStrVal As String
                StrPageQryStrVal = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = objColGetIt.Item("MnuId") + "|"
                HdnPageQryStrVal.Value += objColGetIt.Item("ScreenId") + "|"
                HdnPageQryStrVal.Value += objColGetIt.Item("MenuPath") + "|"
                HdnPageQryStrVal.Value += objColGetIt.Item("AccessRights")

                Session(objColGetIt.Item("ScreenId") & "CALLED") = objColGetIt.Item("ScrAcronym") + StrSeperator
                Session(objColGetIt.Item("ScreenId") & "CALLED") += objColGetIt.Item("ScrType") + StrSeperator
                Session(objColGetIt.Item("ScreenId") & "CALLED") += objColGetIt.Item("Mode") + StrSeperator
                Session(objColGetIt.Item("ScreenId") & "CALLED") += objColGetIt.Item("KeyFields")
                Session(objColGetIt.Item("ScreenId") & "PrntTlBarAXN") = objColGetIt.Item("Mode")

                If objColGetIt.Item("SplitLength") > 1 Then
                    Select Case UCase(objColGetIt.Item("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", objColGetIt.Item("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", objColGetIt.Item("PageType"))
                        Case Else
                            Response.Redirect(objColGetIt.Item("PageType"), False)

                    End Select
                Else
                    Response.Redirect(objColGetIt.Item("PageType"), False)
                End If
                HdnPageQryStrVal.Value = StrPageQryStrVal
            End If
            'AC --------------- End - Check Given Value is valid one If so Setting SessionVariable and Redirect other Errror or Warning Message Showing -------      

        Catch
            Throw
        End Try
    End Function
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim intCounter As Integer
            Dim intUBound As Integer = UBound(ColnEntVar)
            Dim dynValue
            For intCounter = 0 To intUBound
                If ColnEntVar(intCounter).Item("NAME") = ItemName Then
                    dynValue = ColnEntVar(intCounter).Item("INNERTEXT")
                    ColnEntVar(intCounter).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(intCounter).Add(dynValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intCounter).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            Dim StrItmVal As String = ""
            If Not IsNothing(ColnEntVar) Then
                Dim intCounter As Integer
                Dim intUBound As Integer = UBound(ColnEntVar)
                For intCounter = 0 To intUBound
                    If ColnEntVar(intCounter).Item("NAME") = ItemName Then
                        StrItmVal = ColnEntVar(intCounter).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
            Return StrItmVal
        Catch
            Throw
        End Try
    End Function
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim xDoc As New XmlDocument
            Dim xnErr As XmlNode
            Dim intCount As Integer
            xDoc.LoadXml(StrXML)
            xnErr = xDoc.SelectSingleNode("ERRMSG")
            intCount = xnErr.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count()
            If intCount > 0 Then
                Return True
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, _
                                                ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim xnErr As XmlElement
            xnErr = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = xnErr.Item("BTNTYPE").InnerText
            StrDefFocus = xnErr.Item("DEFFOCUS").InnerText
            StrDefEvent = xnErr.Item("DEFEVENT").InnerText
            xnErr = Nothing
        Catch
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim strErr As String
            Dim XDoc As New XmlDocument
            Dim xnErr As XmlNode
            XDoc.LoadXml(StrRtnErrMsg)
            xnErr = XDoc.SelectSingleNode("ERRMSG")
            Dim MsgBtnType, MsgDefFocus, MsgDefEvent, StrScrType, StrChildMsg As String
            If xnErr.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, MsgBtnType, MsgDefFocus, MsgDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        MsgBtnType = "ok"
                        MsgDefFocus = "ok"
                        MsgDefEvent = "ok"
                    Case "C", "A", "E"
                        Dim HasBRExceptions As Boolean
                        HasBRExceptions = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If HasBRExceptions = True Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            MsgBtnType = "yesno"
                            MsgDefFocus = "yes"
                            MsgDefEvent = "no"
                        Else
                            MsgBtnType = "ok"
                            MsgDefFocus = "ok"
                            MsgDefEvent = "ok"
                        End If

                    Case "CN"
                        If blnHasChildPage Then
                            StrChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            MsgBtnType = "yesno"
                            MsgDefFocus = "yes"
                            MsgDefEvent = "yes"
                        Else
                            MsgBtnType = "ok"
                            MsgDefFocus = "ok"
                            MsgDefEvent = "ok"
                        End If

                End Select
            End If


            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
                Exit Function
            End If
            strErr = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & _
                                    MsgBtnType & "', 'Alert',true,'" & _
                                    MsgDefFocus & "','" & _
                                    MsgDefEvent & "','" & _
                                    HttpUtility.JavaScriptStringEncode(StrChildMsg) & "');"
            If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then
                If ViewState("ScrType") <> Nothing Then
                    StrScrType = ViewState("ScrType")
                ElseIf blnHasChildPage Then
                    StrScrType = "Y"
                Else
                    StrScrType = "N"
                End If
                HdnScrType.Value = Trim(StrScrType)
                strErr = strErr + "FnAfterTBaction('" + Trim(StrScrType) + "');"
            ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
                ToolTxt.Value = ViewState("PreTBAction")
                If ViewState("ScrType") <> Nothing Then
                    StrScrType = ViewState("ScrType")
                ElseIf blnHasChildPage Then
                    StrScrType = "Y"
                Else
                    StrScrType = "N"
                End If
                HdnScrType.Value = Trim(StrScrType)
                strErr = strErr & "objTB.Build('" & Trim(StrScrType) & "');" & _
                                                     "objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"

            End If
            strErr = strErr & "</SCRIPT>"
            RegisterStartupScript("ErrorMsg", strErr)
            ViewState("StrRtnErrMsg") = StrRtnErrMsg

        Catch
            Throw
        End Try
    End Function
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try
            Dim xml As New XmlDocument
            xml.LoadXml(XMLStr)
            Dim xe As XmlElement
            xe = xml.GetElementsByTagName(TagName).Item(0)
            xe.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return xml.InnerXml
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim objXML As New XmlDocument
            Dim xNodList As XmlNodeList
            objXML.LoadXml(Str)
            xNodList = objXML.GetElementsByTagName(TagName)
            If xNodList.Count > 0 Then
                Return xNodList.Item(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim ReturnValues(4) As String
            ReturnValues = Split(Value, "|")
            If ReturnValues.Length >= ForMenuOrScreenOrPathOrRights Then
                Return ReturnValues(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim UnAuth(2) As String
            Dim StrUnqID As String = Session("UNQID")
            UnAuth = objUIFunctions.FnGetUnAuthorizedId(StrUnqID, MenuId, KeyFields)
            Return UnAuth
        Catch
            Throw
        End Try
    End Function
End Class
