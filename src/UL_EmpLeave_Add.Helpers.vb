Imports System.Xml
Imports OM_CustInfo
Imports System.Web.HttpServerUtility
Imports System.Data.SqlClient
Imports WELNONO.DAL_CustInfo
Imports System.Web.UI
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTDaTaAccess
Imports WELNONOFRW.FRW.TTDeveloper
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Collections.Generic
Imports System.Web.Services
Imports System.Reflection.MethodInfo
Imports System.Math
Imports System.Web.HttpException
Partial Public Class UL_EmpLeave_Add
    Inherits System.Web.UI.Page
#Region " Variable Declaration "
    ' Note:If you are passing the data to be displayed to this page from another screen through query string, use the same Separator that is used (¿ in this case)
    ' Variable Declaration for TranSaction Saving
    'Col[0] = Field Name
    'Col[1] = DataType
    'Col[2] = Field Type 
    'Col[3] = Null Not-Null
    'Col[4] = Check Condition
    'col[5] = FieldType
    'col[6] = Control Length
    'col[7] = Scale
    'Col[8] = DataBase Field Length
    'col[9] = Array Index
    'Col[10] = Hidden Value 1
    'Col[11] = Hidden Value 2
    '==================================================================
#End Region

#Region "GetHstryGetDraftGetUATAction"
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False) 'Action : "GetHistory/getdraft/GetUnauthorised"
        Try
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strMenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim strAccessRights As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            If ToolTxt.Value.Trim = "G" Then

                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId & "CALLED", "G")
                    Call FnChangeColValues("evOprtnTag", "G", False)
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    Call FnChangeColValues("evOprtnTag", "G", False)
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

            ElseIf ToolTxt.Value.Trim = "H" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId & "CALLED", "H")
                    Call FnChangeColValues("evOprtnTag", "H", False)
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    Call FnChangeColValues("evOprtnTag", "H", False)
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId & "CALLED", "U")
                    Call FnChangeColValues("evOprtnTag", "U", False)
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                    End If
                Else
                    Call FnChangeColValues("evOprtnTag", "U", False)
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

#Region "Get It"
    Private Function FnGetIt()
        Try
            Dim StrGetIt As String = Request.Form("txtGetIt").ToUpper
            Dim ColGetIt As New Collection
            ColGetIt = objUIFunctions.FnGetItCommon(StrGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(ColGetIt) Then
                SetFocus("txtGetIt")
                Exit Function
            Else
                Session("BtnTriggered") = "btnGetIt"
                If ColGetIt.Item("HasValues") = -1 Then
                    Dim PathVal As String = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = ColGetIt("MnuId") + "|"
                    HdnPageQryStrVal.Value += ColGetIt("ScreenId") + "|"
                    HdnPageQryStrVal.Value += ColGetIt("MenuPath") + "|"
                    HdnPageQryStrVal.Value += ColGetIt("AccessRights")
                    Session.Item(ColGetIt("ScreenId") & "CALLED") = ColGetIt("ScrAcronym") + StrSeperator
                    Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("ScrType") + StrSeperator
                    Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("Mode") + StrSeperator
                    Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("KeyFields")
                    Session.Item(ColGetIt("ScreenId") & "PrntTlBarAXN") = ColGetIt("Mode")
                    If ColGetIt("SplitLength") > 1 Then
                        Select Case UCase(ColGetIt("ScrType"))
                            Case "EV"
                                Session.Item("evScrType") = "EV"
                                RegisterStartupScript("OpenNewWindow", ColGetIt("PageType"))
                            Case "N"
                                RegisterStartupScript("OpenNewWindow", ColGetIt("PageType"))
                            Case Else
                                Response.Redirect(ColGetIt("PageType"), False)
                        End Select
                    Else
                        Response.Redirect(ColGetIt("PageType"), False)
                    End If
                    HdnPageQryStrVal.Value = PathVal
                End If
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Replaces Already existing value for a given Itemname in the Collection with other value"
    Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        'Parameters:
        'ItemName-The Name of the Item which we want to search and modify in the Collection
        'ItemValue-The New Value for the Itemname which will replace the Old value
        'Append-When True the New Value is added to the end of the Old value
        'Returns - Nothing
        'Example:
        'FnChangeColValues("EvAcctDt", "01/01/2005")
        ' Modifies the value of the item "EvAcctDt" to "01/01/2005"
        Try
            Dim i, intUbound As Integer
            Dim OldValue As Object
            intUbound = UBound(ColnEntVar)
            For i = 0 To intUbound
                If ColnEntVar(i)("NAME") = ItemName Then
                    OldValue = ColnEntVar(i)("INNERTEXT")
                    ColnEntVar(i).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(i).Add(OldValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(i).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Returns the value for a given Itemname in the Collection"
    Function FnRtnColValue(ByVal ItemName As String) As String
        'Parameters:
        'ItemName-The Name of the Item which we want to search and return its value from the Collection
        'Returns the value of the given ITemname In the Collection
        'Example:
        'FnRtnColValue("EvAcctDt") returns "01/01/2005"
        Dim i, intUbound As Integer
        Dim strVal As String = ""
        Try
            If Not IsNothing(ColnEntVar) Then
                intUbound = UBound(ColnEntVar)
                For i = 0 To intUbound
                    If ColnEntVar(i)("NAME") = ItemName Then
                        strVal = ColnEntVar(i)("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
            Return strVal
        Catch
            Throw
        End Try
    End Function
#End Region

Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean      'Check if a particular MsgType exists
        Try
            Dim xdoc As New System.Xml.XmlDocument
            Dim xRoot As XmlNode
            xdoc.LoadXml(StrXML)
            xRoot = xdoc.SelectSingleNode("ERRMSG")
            Dim MsgCount As Integer
            MsgCount = xRoot.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If MsgCount > 0 Then Return True
        Catch
            Throw
        End Try
    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As System.Xml.XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim xNode As XmlElement
            xNode = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = xNode.Item("BTNTYPE").InnerText
            StrDefFocus = xNode.Item("DEFFOCUS").InnerText
            StrDefEvent = xNode.Item("DEFEVENT").InnerText
            xNode = Nothing
        Catch
            Throw
        End Try
    End Function

    Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        'Action  "F" For Firing event,"D"-Delte, 'V' -View

        Dim StrScript As String
        Dim BtnsType, DefFocus, DefEvent As String
        Dim StrChildMsg As String
        Dim strPgScrType As String
        Try
            Dim xdoc As New System.Xml.XmlDocument
            Dim xRoot As XmlNode
            xdoc.LoadXml(StrRtnErrMsg)
            xRoot = xdoc.SelectSingleNode("ERRMSG")
            Dim iMsgBoxSetCount As Integer
            iMsgBoxSetCount = xRoot.SelectNodes("MSGBOXSET").Count
            If iMsgBoxSetCount > 0 Then
                FnMsgBoxSettings(xdoc, BtnsType, DefFocus, DefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        BtnsType = "ok"
                        DefFocus = "ok"
                        DefEvent = "ok"
                    Case "C", "A", "E"
                        Dim blnIsMsgTypeExist As Boolean
                        blnIsMsgTypeExist = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If blnIsMsgTypeExist Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            BtnsType = "yesno"
                            DefFocus = "yes"
                            DefEvent = "no"
                        Else

                            BtnsType = "ok"
                            DefFocus = "ok"
                            DefEvent = "ok"
                        End If
                    Case "CN"
                        If blnHasChildPage Then
                            StrChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            BtnsType = "yesno"
                            DefFocus = "yes"
                            DefEvent = "yes"
                        Else
                            BtnsType = "ok"
                            DefFocus = "ok"
                            DefEvent = "ok"
                        End If
                End Select
            End If
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else

                StrScript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & BtnsType & "', 'Alert',true,'" & DefFocus & "','" & DefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrChildMsg) & "');"
                Dim blnIsProcessMsg As Boolean
                blnIsProcessMsg = FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process"))
                If AfterTbAction = True And blnIsProcessMsg = True Then
                    If Me.ViewState.Item("ScrType") <> Nothing Then
                        strPgScrType = Me.ViewState.Item("ScrType")
                    ElseIf blnHasChildPage = True Then
                        strPgScrType = "Y"
                    Else
                        strPgScrType = "N"
                    End If
                    HdnScrType.Value = Trim(strPgScrType)
                    StrScript = StrScript & "FnAfterTBaction('" & Trim(strPgScrType) & "');"
                Else
                    blnIsProcessMsg = FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations"))
                    If blnIsProcessMsg = True Then
                        ToolTxt.Value = ViewState("PreTBAction")
                        If Me.ViewState.Item("ScrType") <> Nothing Then
                            strPgScrType = Me.ViewState.Item("ScrType")
                        ElseIf blnHasChildPage = True Then
                            strPgScrType = "Y"
                        Else
                            strPgScrType = "N"
                        End If
                        HdnScrType.Value = Trim(strPgScrType)
                        StrScript = StrScript & "objTB.Build('" & Trim(strPgScrType) & "');objTB.fnChangeTBBtn('" & Trim(strPgScrType) & "');"
                    End If
                End If
                StrScript = StrScript & "</SCRIPT>"
                RegisterStartupScript("ErrorMsg", StrScript)
                ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        'This function sets the value with previous msg set in the errmsg xml tag

        Try
            Dim strReturnStr As String
            Dim XMLDoc As New System.Xml.XmlDocument
            XMLDoc.LoadXml(XMLStr)
            Dim tagElem As XmlElement
            tagElem = XMLDoc.GetElementsByTagName(TagName).Item(0)
            tagElem.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            strReturnStr = XMLDoc.InnerXml
            Return strReturnStr
        Catch
            Throw
        End Try
    End Function
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XMLDoc As New System.Xml.XmlDocument
            XMLDoc.LoadXml(Str)
            Dim nl As XmlNodeList = XMLDoc.GetElementsByTagName(TagName)
            If nl.Count > 0 Then
                Return nl(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        'This function is used to retrieve values from HdnPageQryStrVal
        Try
            Dim StrSplitStr(4) As String
            StrSplitStr = Split(Value, "|")
            If StrSplitStr.Length >= ForMenuOrScreenOrPathOrRights Then
                Return StrSplitStr(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
#Region "GetUA GetVersionDetailsOnly"
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim strUnAuthId(2) As String
            Dim strUnqId As String
            strUnqId = CStr(Session("UNQID"))
            strUnAuthId = objUIFunctions.FnGetUnAuthorizedId(strUnqId, MenuId, KeyFields)
            Return strUnAuthId
        Catch
            Throw
        End Try
    End Function
#End Region


End Class
