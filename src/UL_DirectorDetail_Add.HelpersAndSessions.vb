Imports System.Xml
Imports System.Web.UI
Imports System.Math
Imports System.Web
Imports System.Xml.XPath
Imports System.Data.OleDb
Imports System.Xml.Xsl
Imports System.DBNull
Imports System.Web.UI.WebControls

Partial Class UL_DirectorDetail_Add
    Inherits System.Web.UI.Page


#Region " REGION FOR GET IT "

    Private Function FnGetIt()

        Dim dtrScrDtls As Collection = Nothing
        Dim StrGetItVal As String = Request.Form("txtGetIt").ToUpper

        Try
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            dtrScrDtls = New Collection()
            dtrScrDtls = objUIFunctions.FnGetItCommon(StrGetItVal, StrScrId, Session("evUsrId"), Session("evJobRole"))

            If IsNothing(dtrScrDtls) Then
                SetFocus("txtGetIt")
                Exit Function
            End If

            Session("BtnTriggered") = "btnGetIt"

            If dtrScrDtls("HasValues") = -1 Then
                Dim PrevIdVal As String = HdnPageQryStrVal.Value
                'MenuId
                HdnPageQryStrVal.Value = dtrScrDtls("MnuId") + "|"
                'ScreenId
                HdnPageQryStrVal.Value += dtrScrDtls("ScreenId") + "|"
                'MenuPath
                HdnPageQryStrVal.Value += dtrScrDtls("MenuPath") + "|"
                'AccessRights
                HdnPageQryStrVal.Value += dtrScrDtls("AccessRights")

                Session(dtrScrDtls("ScreenId") & "CALLED") = dtrScrDtls("ScrAcronym") + StrSeperator
                Session(dtrScrDtls("ScreenId") & "CALLED") += dtrScrDtls("ScrType") + StrSeperator
                Session(dtrScrDtls("ScreenId") & "CALLED") += dtrScrDtls("Mode") + StrSeperator
                Session(dtrScrDtls("ScreenId") & "CALLED") += dtrScrDtls("KeyFields")
                Session(dtrScrDtls("ScreenId") & "PrntTlBarAXN") = dtrScrDtls("Mode")

                If dtrScrDtls("SplitLength") > 1 Then
                    Select Case UCase(dtrScrDtls("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            Me.RegisterStartupScript("OpenNewWindow", dtrScrDtls("PageType"))
                        Case "N"
                            Me.RegisterStartupScript("OpenNewWindow", dtrScrDtls("PageType"))
                        Case Else
                            Response.Redirect(dtrScrDtls("PageType"), False)
                    End Select
                Else
                    Response.Redirect(dtrScrDtls("PageType"), False)
                End If

                HdnPageQryStrVal.Value = PrevIdVal
            End If

        Catch ex As Exception
            Throw
        End Try

    End Function
#End Region ' REGION FOR GET IT "

#Region " Collection From The UIXML"

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim StrCurVal As Object
            Dim LastRecCount As Integer = UBound(ColnEntVar)
            Dim LoopCnt As Integer
            For LoopCnt = 0 To LastRecCount
                If ColnEntVar(LoopCnt)("NAME") = ItemName Then
                    StrCurVal = ColnEntVar(LoopCnt)("INNERTEXT")
                    ColnEntVar(LoopCnt).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(LoopCnt).Add(StrCurVal + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(LoopCnt).Add(ItemValue, "INNERTEXT")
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
            If Not ColnEntVar Is Nothing Then
                Dim LastRecCount As Integer = UBound(ColnEntVar)
                Dim LoopCnt As Integer
                For LoopCnt = 0 To LastRecCount
                    If ColnEntVar(LoopCnt)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(LoopCnt)("INNERTEXT")
                        Exit Function
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XDoc As XmlDocument = New XmlDocument
            XDoc.LoadXml(StrXML)
            Dim XNRoot As XmlNode
            XNRoot = XDoc.SelectSingleNode("ERRMSG")

            Dim Cnt As Integer = XNRoot.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If Cnt > 0 Then
                Return True
            Else
                Return False
            End If

        Catch
            Throw
        End Try

    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try

            Dim XERoot As XmlElement
            XERoot = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")

            StrBtnType = XERoot("BTNTYPE").InnerText
            StrDefFocus = XERoot("DEFFOCUS").InnerText
            StrDefEvent = XERoot("DEFEVENT").InnerText

            XERoot = Nothing

        Catch
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try

            Dim XD As New XmlDocument
            XD.LoadXml(StrRtnErrMsg)
            Dim objNodeDet As XmlNode = XD.SelectSingleNode("ERRMSG")
            Dim StrScript, StrBtnType, StrDefFocus, StrDefEvent, StrScrType As String

            If objNodeDet.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XD, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "E", "PB", "Z" 'Information Message and No Exception
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A"
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", " Do You Want to Continue? ")
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                End Select
            End If

            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
                Exit Function
            End If

            StrScript = "<SCRIPT language='javascript'>" & _
                        "FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "');"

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
                StrScript += "FnAfterTBaction('" & Trim(StrScrType) & "');"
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
                StrScript += "objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
            End If

            StrScript += "</SCRIPT>"
            RegisterStartupScript("ErrorMsg", StrScript)
            ViewState("StrRtnErrMsg") = StrRtnErrMsg
        Catch
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try

            Dim XDoc As XmlDocument = New XmlDocument
            XDoc.LoadXml(XMLStr)

            Dim XE As XmlElement = XDoc.GetElementsByTagName(TagName).Item(0)
            XE.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value

            FnSetTagValue = XDoc.InnerXml

        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XDoc As XmlDocument
            XDoc = New XmlDocument
            XDoc.LoadXml(Str)

            Dim Xn As XmlNodeList = XDoc.GetElementsByTagName(TagName)
            If Xn.Count > 0 Then
                Return Xn(0).InnerXml
            Else
                Return ""
            End If

        Catch
            Throw
        End Try
    End Function

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrRtnArr(4) As String
            StrRtnArr = Split(Value, "|")
            If StrRtnArr.Length >= ForMenuOrScreenOrPathOrRights Then
                Return StrRtnArr(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrRtnArr(2) As String
            Dim UnqId As String = Session("UNQID")
            StrRtnArr = objUIFunctions.FnGetUnAuthorizedId(UnqId, MenuId, KeyFields)
            Return StrRtnArr

        Catch
            Throw
        End Try
    End Function

    Private Function FnInitScrSessions()

        Try
            Dim StrPageQryVal As String = HdnPageQryStrVal.Value

            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrPageQryVal, 1) & "|"
            End If

            If Not Request.QueryString("SCR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPageQryVal, 2) & "|"
            End If

            If Not Request.QueryString("MPT") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPageQryVal, 3) & "|"
            End If

            If Not Request.QueryString("ACR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPageQryVal, 4)
            End If

            If Not FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) = "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If

        Catch
            Throw
        End Try
    End Function

#Region " MISCELLANEOUS "

    Private Function FnRtnBlnValue(ByVal Ctrl As Object) As String
        Try
            If Ctrl.Checked = True Then
                Return "Y"
            Else
                Return "N"
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try

    End Function

    Function FnChkDBNull(ByVal strValue As Object, ByVal StrType As Object) As Object
        Try

            Select Case UCase(Trim(StrType))

                Case UCase(CStr("String"))

                    If IsDBNull(strValue) Then
                        strValue = ""
                    End If

                Case UCase(CStr("Int16")), UCase(CStr("Int32")), UCase(CStr("Int64")), UCase(CStr("Double"))

                    If IsDBNull(strValue) Then
                        strValue = 0
                    End If

            End Select

            strValue = Replace(strValue, vbCrLf, "")
            strValue = Replace(strValue, vbCr, "")
            strValue = Replace(strValue, vbLf, "")

            Return Trim(strValue)

        Catch
            Throw
        End Try
    End Function


#Region " Set the Page as Child Page information"

    Private Function FnVerifyChildPage()
        Try
            If Request.QueryString("CHILD") Is Nothing Then
                IsChildPage = False
            ElseIf Request.QueryString("CHILD") = "YES" Then
                IsChildPage = True
            ElseIf Request.QueryString("CHILD") = "NO" Then
                IsChildPage = False
            End If
            ViewState("IsChildPage") = IsChildPage
        Catch
            Throw
        End Try
    End Function


#End Region


#End Region  ' MISCELLANEOUS "

#Region "Get It Action"
    Private Function FnGetItAction()
        Try
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(StrScrId & "PrntTlBarAXN") Is Nothing Then
                If Not Session(StrScrId & "CALLED") Is Nothing Then

                    'Change the Col Values
                    FnChangeColValues("evOprtnTag", Session(StrScrId & "PrntTlBarAXN"), False)
                    ProcRetKeyFldValFrmSes(Session(StrScrId & "CALLED"))
                End If
            End If

        Catch
            Throw
        End Try

    End Function
#End Region ' Get It Action "

#End Region
End Class
