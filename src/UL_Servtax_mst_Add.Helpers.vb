#Region "Imports Directives"
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System
Imports System.Web.UI.HtmlControls
Imports DAL
Imports System.Data.SqlClient
Imports System.Data
Imports System.Xml
Imports System.Web.Services
Imports System.Xml.Xsl
Imports System.IO
Imports WELNONOFRW.FRW
Imports WELNONO.AddPageCommon
Imports System.Configuration
#End Region

Partial Public Class UL_Servtax_mst_Add
    Inherits System.Web.UI.Page

    Dim strlang As String
    Dim StrRtnErrMsg As String
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    Dim IsChildPage As Boolean

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        'This procedure Evaluates the operation and calls the respective functions.

        Try
            Dim StrMnuId As String
            Dim StrScrid As String
            Dim StrScrPath As String
            Dim StrScrRit As String

            Dim strTbAction As String = ToolTxt.Value.Trim


            StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrid = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrScrPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrScrRit = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            If strTbAction = "G" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrid & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrScrRit & "&MID=" & StrMnuId & "&SCR=" & StrScrid & "&MPT=" & StrScrPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrScrRit & "&MID=" & StrMnuId & "&SCR=" & StrScrid & "&MPT=" & StrScrPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf strTbAction = "H" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrid & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrScrRit & "&MID=" & StrMnuId & "&SCR=" & StrScrid & "&MPT=" & StrScrPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrScrRit & "&MID=" & StrMnuId & "&SCR=" & StrScrid & "&MPT=" & StrScrPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf strTbAction = "U" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScrid & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrScrRit & "&MID=" & StrMnuId & "&SCR=" & StrScrid & "&MPT=" & StrScrPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & StrScrRit & "&MID=" & StrMnuId & "&SCR=" & StrScrid & "&MPT=" & StrScrPath & "&SCRTYP=" & StrScrType, False)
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
#Region "GetIt Process Starts "

    Private Function FnGetIt()
        'Get the Transaction instance and Get The details
        Try

            Dim StrTxtGtId As String
            Dim CollOutVar As Collection
            StrTxtGtId = CType(Request.Form("txtGetIt"), String).ToUpper

            CollOutVar = New Collection
            'Fields and Labels provided in the Collection
            CollOutVar = objUIFunctions.FnGetItCommon(StrTxtGtId, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            'Get It button processing
            If IsNothing(CollOutVar) = True Then
                'Error while getting the details
                SetFocus("txtGetIt")
                Exit Function
            Else
                Session("BtnTriggered") = "btnGetIt"
                If CollOutVar("HasValues") = -1 Then
                    'if the values are fetched from the DB
                    'Set The Query String

                    Dim stroldValue = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = (CollOutVar("MnuId")) + "|"
                    HdnPageQryStrVal.Value += (CollOutVar("ScreenId")) + "|"
                    HdnPageQryStrVal.Value += (CollOutVar("MenuPath")) + "|"
                    HdnPageQryStrVal.Value += (CollOutVar("AccessRights"))

                    Session(CollOutVar("ScreenId") & "CALLED") = CollOutVar("ScrAcronym") + StrSeperator 'Here Assign the Screen Name
                    Session(CollOutVar("ScreenId") & "CALLED") += CollOutVar("ScrType") + StrSeperator
                    Session(CollOutVar("ScreenId") & "CALLED") += CollOutVar("Mode") + StrSeperator
                    Session(CollOutVar("ScreenId") & "CALLED") += CollOutVar("KeyFields")
                    Session(CollOutVar("ScreenId") & "PrntTlBarAXN") = CollOutVar("Mode")
                    If CollOutVar("SplitLength") > 1 Then
                        If UCase(CollOutVar("ScrType")) = "EV" Then
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", CollOutVar("PageType"))
                        ElseIf UCase(CollOutVar("ScrType")) = "N" Then
                            RegisterStartupScript("OpenNewWindow", CollOutVar("PageType"))
                        Else
                            Response.Redirect(CollOutVar("PageType"), False)
                        End If
                    Else
                        Response.Redirect(CollOutVar("PageType"), False)
                    End If

                    HdnPageQryStrVal.Value = stroldValue

                End If
            End If

        Catch
            Throw
        End Try

    End Function
#End Region

#Region "Change Column Values.."
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        'Here Collection Values gets changed and assigned
        Dim icnt As Integer
        Dim ColValue As Object

        Try
            For icnt = 0 To UBound(ColnEntVar)
                If ColnEntVar(icnt)("NAME") = ItemName Then
                    ColValue = ColnEntVar(icnt)("INNERTEXT")
                    ColnEntVar(icnt).Remove("INNERTEXT")
                    If Append = True Then
                        ColnEntVar(icnt).Add((ColValue + ItemValue), "INNERTEXT")
                    Else
                        ColnEntVar(icnt).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Return Entity Column Values.."
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        'Here the Collection Values of the particular Item is Returned
        Dim icnt As Integer
        Dim MaxCnt As Integer
        FnRtnColValue = ""
        Try
            If IsNothing(ColnEntVar) = False Then
                MaxCnt = UBound(ColnEntVar)
                For icnt = 0 To MaxCnt
                    If ColnEntVar(icnt)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(icnt)("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Checks the Message Type"
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        'Checks whether the given Message Type tag exists in the XML
        Dim intCount As Integer
        Dim XNode As XmlNode
        Try
            Dim XDoc As New XmlDocument()
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            XNode = XDoc.SelectSingleNode("ERRMSG")
            intCount = XNode.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If intCount > 0 Then FnIsMsgTypeExist = True
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Message Box Settings"
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        'Reads the Buttons, Default Focus and Default Event of the MsgBox
        Try
            Dim XElem As XmlElement = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = XElem("BTNTYPE").InnerText
            StrDefFocus = XElem("DEFFOCUS").InnerText
            StrDefEvent = XElem("DEFEVENT").InnerText
            XElem = Nothing
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "shows the values in Message Page"
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        'Here The Message will be displayed in the Message page
        'Javascript gets embedded with the parameters to Funtion "FnDispMsg".
        Try
            Dim XRoot As XmlNode
            Dim StrMsgBoxType As String
            Dim StrDefaultFocus As String
            Dim StrDefaultEvent As String
            Dim strBuildBar As String
            Dim strChildMsg As String
            Dim XMLS As System.Xml.XmlDocument = New System.Xml.XmlDocument()
            XMLS.XmlResolver = Nothing
            XMLS.LoadXml(StrRtnErrMsg)
            XRoot = XMLS.SelectSingleNode("ERRMSG")

            If XRoot.SelectNodes("MSGBOXSET").Count > 0 Then
                ''MSGBOXSET  tag in XML file contains the 
                ''settings of the MsgBox to be shown. ie Buttons to displayed and Focus button
                FnMsgBoxSettings(XMLS, StrMsgBoxType, StrDefaultFocus, StrDefaultEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrMsgBoxType = "ok"
                        StrDefaultFocus = "ok"
                        StrDefaultEvent = "ok"

                    Case "C", "A", "E"
                        ''If the message has Business Rule Exceptions,
                        ''ask the user for confirmation
                        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) = True Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrMsgBoxType = "yesno"
                            StrDefaultFocus = "yes"
                            StrDefaultEvent = "no"
                        Else
                            StrMsgBoxType = "ok"
                            StrDefaultFocus = "ok"
                            StrDefaultEvent = "ok"
                        End If

                    Case "CN"
                        ''Show MsgBox for Confirm Navigation
                        If blnHasChildPage Then
                            strChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrMsgBoxType = "yesno"
                            StrDefaultFocus = "yes"
                            StrDefaultEvent = "yes"
                        Else
                            StrMsgBoxType = "ok"
                            StrDefaultFocus = "ok"
                            StrDefaultEvent = "ok"
                        End If

                End Select
            End If

            If Action = "E" And (FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "") Then
                FnRetriveFromDs()
            Else

                Dim strScript As String = "<SCRIPT language='javascript'>" & _
                                "FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & _
                                StrMsgBoxType & "', 'Alert',true,'" & StrDefaultFocus & _
                                "','" & StrDefaultEvent & "','" & HttpUtility.JavaScriptStringEncode(strChildMsg) & "');"

                ''To Call a function "FnAfterTBaction" after processall action for Error message
                If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then
                    If Not Me.ViewState("ScrType") = Nothing Then
                        strBuildBar = Me.ViewState("ScrType")
                    ElseIf blnHasChildPage Then
                        strBuildBar = "Y"
                    Else
                        strBuildBar = "N"
                    End If
                    HdnScrType.Value = Trim(strBuildBar)
                    strScript = strScript & "FnAfterTBaction('" & Trim(strBuildBar) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
                    ''If the Error Type is validations then the values
                    ''of the Toolbar Setting and Screen Types are set
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    If Not Me.ViewState("ScrType") = Nothing Then
                        strBuildBar = Me.ViewState("ScrType")
                    ElseIf blnHasChildPage Then
                        strBuildBar = "Y"
                    Else
                        strBuildBar = "N"
                    End If
                    HdnScrType.Value = Trim(strBuildBar)
                    strScript = strScript & "objTB.Build('" & Trim(strBuildBar) & "');objTB.fnChangeTBBtn('" & Trim(strBuildBar) & "');"
                End If
                strScript = strScript & "</SCRIPT>"

                RegisterStartupScript("ErrorMsg", strScript)
                Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
            
        Catch
            Throw
        End Try

    End Function
#End Region

#Region "Set the value to the tag"
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        'Set the Value to XML Tag
        Try
            Dim _xmlDom As XmlDocument
            _xmlDom = New XmlDocument()
            _xmlDom.XmlResolver = Nothing
            _xmlDom.LoadXml(XMLStr)
            Dim nodeList As XmlNodeList = _xmlDom.GetElementsByTagName(TagName)
            Dim elem As XmlElement = CType(nodeList.Item(0), XmlElement)
            elem.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            Return (_xmlDom.InnerXml)
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        'Get the Value to the XML Tag
        Try
            Dim _xmlDom As New XmlDocument()
            _xmlDom.XmlResolver = Nothing
            _xmlDom.LoadXml(Str)
            Dim nodeList As XmlNodeList = _xmlDom.GetElementsByTagName(TagName)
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

#Region "Returns Page Header Values"
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        'Splits the Header String to get the required Values.
        Try
            Dim ArrPageHdnVal(4) As String
            ArrPageHdnVal = Split(Value, "|")

            If ArrPageHdnVal.Length >= ForMenuOrScreenOrPathOrRights Then
                Return (ArrPageHdnVal(ForMenuOrScreenOrPathOrRights - 1))
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Get the UnAuthorized record"
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)

        Try
            Dim StrUnAtrMaxId(2) As String
            Dim Unqid As String
            Unqid = Session("UNQID")

            StrUnAtrMaxId = objUIFunctions.FnGetUnAuthorizedId(Unqid, MenuId, KeyFields)
            Return StrUnAtrMaxId

        Catch
            Throw
        End Try
    End Function

#End Region

End Class
