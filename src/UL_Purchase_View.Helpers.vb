#Region "Imports Directives"
Imports System.Xml
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTUtils
Imports WELNONO.Global_asax
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONO.OM_CustInfo
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONO.DAL_CustInfo
#End Region

Partial Class UL_Purchase_View
    Inherits System.Web.UI.Page

#Region "Variable Declarations"

    '''<remarks>To get the  Error/Warrning/Msgs from properties file,Create a Object</remarks>
    Private objTdll As New StrManip
    Private objUIFunctions As New clsUIFunctions
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Private strlang As String
    '''<remarks>Audit Trail</remarks>
    Private objAudTrl As New DAL_AuditTrial
    Dim StrScrType As String
    Dim IsChildPage As Boolean
    Dim blnHasChildPage As Boolean
    Dim StrAddPageName As String = "UL_Purchase_Add.aspx"

#End Region

#Region "Declarations"

    Protected WithEvents txtGetIt As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnGetIt As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HdnScrType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As System.Web.UI.HtmlControls.HtmlInputHidden


#End Region

#Region "General Sub"
    ''' <summary>
    '''<remarks>General Subs</remarks></summary>

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrAcceptAcr As String
            'selected MenuId
            Dim StrAcceptMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            'selected screenid
            Dim StrAcceptScreenId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMnPth As String
            StrMnPth = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            'selected AccessRights
            StrAcceptAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Select Case ToolTxt.Value.Trim
                Case "G"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrAcceptScreenId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", "G")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcceptAcr & "&MID=" & StrAcceptMenuId & "&SCR=" & StrAcceptScreenId & _
                       "&MPT=" & StrMnPth & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcceptAcr & "&MID=" & StrAcceptMenuId & "&SCR=" & StrAcceptScreenId & _
                       "&MPT=" & StrMnPth & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "G")
                        ProcGetDraftAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "H"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrAcceptScreenId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", "H")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcceptAcr & "&MID=" & StrAcceptMenuId & "&SCR=" & StrAcceptScreenId & _
                       "&MPT=" & StrMnPth & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcceptAcr & "&MID=" & StrAcceptMenuId & "&SCR=" & StrAcceptScreenId & _
                       "&MPT=" & StrMnPth & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                    End If
                Case "U"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrAcceptScreenId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", "U")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcceptAcr & "&MID=" & StrAcceptMenuId & "&SCR=" & StrAcceptScreenId & _
                   "&MPT=" & StrMnPth & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcceptAcr & "&MID=" & StrAcceptMenuId & "&SCR=" & StrAcceptScreenId & _
                   "&MPT=" & StrMnPth & "&SCRTYP=" & StrScrType, False)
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

#Region "Getit Sub"

    ''' <summary>
    ''' <remarks>GetIt Sub</remarks></summary>
    Private Function FnGetIt()
        'Variable Declaration
        Dim StrGetIt As String
        Dim Collectn As Collection
        Collectn = New Collection
        Dim ScrData As String
        Try
            StrGetIt = CType(Request.Form("txtGetIt"), String).ToUpper
            ''Calling Getit common Function 
            Collectn = objUIFunctions.FnGetItCommon(StrGetIt, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            'wrapcheck-start code --01.10.07
            If IsNothing(Collectn) = True Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            'wrapcheck-end code
            Session("BtnTriggered") = "btnGetIt"
            If Collectn("HasValues") = True Then
                ScrData = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = Collectn("MnuId") + "|"
                HdnPageQryStrVal.Value += Collectn("ScreenId") + "|"
                HdnPageQryStrVal.Value += Collectn("MenuPath") + "|"
                HdnPageQryStrVal.Value += Collectn("AccessRights")
                Session.Item(Collectn("ScreenId") & "CALLED") = Collectn("ScrAcronym") + StrSeperator
                'Var Values
                Session.Item(Collectn("ScreenId") & "CALLED") += Collectn("ScrType") + StrSeperator
                Session.Item(Collectn("ScreenId") & "CALLED") += Collectn("Mode") + StrSeperator
                Session.Item(Collectn("ScreenId") & "CALLED") += Collectn("KeyFields")
                Session.Item(Collectn("ScreenId") & "PrntTlBarAXN") = Collectn("Mode")
                If Collectn("SplitLength") > 1 Then
                    Select Case UCase(Collectn("ScrType"))
                        Case CStr("EV")
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", Collectn("PageType"))
                        Case CStr("N")
                            RegisterStartupScript("OpenNewWindow", Collectn("PageType"))
                        Case Else
                            Response.Redirect(Collectn("PageType"), False)
                    End Select
                Else
                    Response.Redirect(Collectn("PageType"), False)
                End If
                HdnPageQryStrVal.Value = ScrData
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Change ItemValue in a collection"
    '************************************************************************************************************
    'Purpose:   Change ItemValue in a collection
    'Input:     ItemName - Name of the Itemvalue to be changed
    '           Itemvalue -  latest value
    '           Append - If existing value to be appended , choose true
    'Output:    Changes the itemvalue in the collection
    'Date:      08-APR-2007
    '************************************************************************************************************
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Dim IntCntr As Integer
        Dim IntMaxRow As Integer
        Dim StrOldVAl
        Try
            IntMaxRow = UBound(ColnEntVar)
            For IntCntr = 0 To IntMaxRow
                If ColnEntVar(IntCntr).Item("NAME") = ItemName Then
                    StrOldVAl = ColnEntVar(IntCntr).Item("INNERTEXT")
                    ColnEntVar(IntCntr).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(IntCntr).Add(StrOldVAl + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(IntCntr).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try


    End Function
#End Region

#Region "Return Item value from a  collection"
    ''************************************************************************************************************
    'Purpose:   Returns  ItemValue in a collection
    'Input:     ItemName - Name of the Itemvalue to be got
    'Output:    Returns the itemvalue from the collection
    'Date:      08-APR-2007
    ''************************************************************************************************************
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Dim IntCntr As Integer
        Dim IntMaxRow As Integer
        Dim StrOldVAl As String = ""
        Try
            If Not IsNothing(ColnEntVar) Then
                IntMaxRow = UBound(ColnEntVar)
                For IntCntr = 0 To IntMaxRow
                    If ColnEntVar(IntCntr).Item("NAME") = ItemName Then
                        StrOldVAl = ColnEntVar(IntCntr).Item("INNERTEXT")
                        Exit For
                    End If
                Next
            End If
            Return StrOldVAl
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "PopupMsg Display"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''Purpose      : Function to check whether messagetype exist in the xmlstr
    ''Return       : True - if messagetype exists
    ''               False - if messagetype does not exists
    ''Arguments    : StrXml, MsgType (Node)
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        'Declare a varaible to hold the XML doncument

        Dim XDoc As XmlDocument
        Dim XmlNde As XmlNode
        Dim IntMsgCnt As Integer
        Try
            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)
            XmlNde = XDoc.SelectSingleNode("ERRMSG")
            IntMsgCnt = XmlNde.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If IntMsgCnt > 0 Then
                Return True
            End If
        Catch
            Throw
        End Try
    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim XmlNde As XmlElement
            XmlNde = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
            StrBtnType = XmlNde("BTNTYPE").InnerText
            StrDefFocus = XmlNde("DEFFOCUS").InnerText
            StrDefEvent = XmlNde("DEFEVENT").InnerText
            XmlNde = Nothing
        Catch
            Throw
        End Try
    End Function

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim XDoc As XmlDocument
            Dim XmlNde As XmlNode
            Dim StrScript As String
            Dim StrDefEvent As String
            Dim StrBtnType As String
            Dim StrDefFocus As String
            Dim StrMsgVal As String
            Dim StrChildMsg As String
            Dim blnIsMsgTypeExist As Boolean
            Dim ScrType As String
            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            XmlNde = XDoc.SelectSingleNode("ERRMSG")
            If XmlNde.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        blnIsMsgTypeExist = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If blnIsMsgTypeExist = True Then
                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"

                        Else
                            StrBtnType = "ok"
                            StrDefFocus = "ok"
                            StrDefEvent = "ok"
                        End If
                    Case "CN"
                        If blnHasChildPage Then
                            StrChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "yes"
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
            StrScript = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & _
            "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & _
            "','" & StrDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrChildMsg) & "');"
            If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then
                If ViewState("ScrType") <> Nothing Then
                    ScrType = ViewState("ScrType")
                Else
                    If blnHasChildPage Then
                        ScrType = "Y"
                    Else
                        ScrType = "N"
                    End If
                End If
                HdnScrType.Value = Trim(ScrType)
                StrScript += "FnAfterTBaction('" & Trim(ScrType) & "');"
            Else
                If FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
                    ToolTxt.Value = ViewState("PreTBAction")
                    If ViewState("ScrType") <> Nothing Then
                        ScrType = ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            ScrType = "Y"
                        Else
                            ScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(ScrType)
                    StrScript += "objTB.Build('" & Trim(ScrType) & "');" & _
                    "objTB.fnChangeTBBtn('" & Trim(ScrType) & "');"
                End If
            End If
            StrScript += "</SCRIPT>"
            RegisterStartupScript("ErrorMsg", StrScript)
            ViewState("StrRtnErrMsg") = StrRtnErrMsg

        Catch
            Throw
        End Try
    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        'Purpose        :   Function to set the value of the Element
        'Function Name  :   FnSetTagValue
        'Arguments      :   XML string, tag Name whose value to be set and the value to be appended
        'Return Value   :   updated XML string
        Try
            Dim XmlDoc As New XmlDocument
            Dim XmlNde As XmlElement
            XmlDoc.XmlResolver = Nothing
            XmlDoc.LoadXml(XMLStr)
            XmlNde = XmlDoc.GetElementsByTagName(TagName).Item(0)
            XmlNde.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
            FnSetTagValue = XmlDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Purpose        :   Function to find the value of the Element
        'Function Name  :   FnGetTagValue
        'Arguments      :   XML string and tag Name whose value to be got
        'Return Value   :   tag value
        'Date           :   07-NOV-2005
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try

            Dim XmlDoc As New XmlDocument
            Dim XmlNodeLst As XmlNodeList
            XmlDoc.XmlResolver = Nothing
            XmlDoc.LoadXml(Str)
            XmlNodeLst = XmlDoc.GetElementsByTagName(TagName)
            If XmlNodeLst.Count > 0 Then
                Return XmlNodeLst(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region
#Region "Unauthorize Getit"
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Dim arrStr(4) As String
        Try
            arrStr = Split(Value, "|")
            If arrStr.Length >= ForMenuOrScreenOrPathOrRights Then
                Return arrStr(ForMenuOrScreenOrPathOrRights - 1)
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Fn Get Unauthorized Id"
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Dim StrUnAuthId(2) As String
        Dim UnqId As String
        Try
            UnqId = Session("UNQID")
            StrUnAuthId = objUIFunctions.FnGetUnAuthorizedId(UnqId, MenuId, KeyFields)
            Return StrUnAuthId
        Catch
            Throw
        End Try
    End Function
#End Region

End Class
