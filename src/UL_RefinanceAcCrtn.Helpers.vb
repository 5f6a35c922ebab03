Imports System
Imports System.Web.UI
Imports System.Xml
Imports System.Exception
Imports System.Convert
Imports System.Web.HttpContext
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW

Partial Public Class UL_RefinanceAcCrtn
    Inherits System.Web.UI.Page

#Region "Global Data Declaration"

    '-- Separator used to form Key Fields 
    '-- Declare Variable to handle UIForms Return ErrMsg
    '-- Declare Var for Audit Trial Operations

    '-- Add into collections for single entity 
    '-- Child page related varaiables


#End Region

#Region " Get Draft Required Functions"

    '---- This Function is called on click of toolbar to set the second field of ToolTxt
    '---- with corresponding toolbar action like "G","U","H", etc.,
    '---- It also calls ProcGetDraftAction which sets the control values with the draft record
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrScreenID, StrMid, StrMPT, StrAccessRights As String
            StrMid = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScreenID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAccessRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            If ToolTxt.Value.Trim = "G" Then
                '-- Call Audit Trial Function while Click on GetDraft Button
                If Not blnFrmShowMsg Then

                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")

                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    '-- Just Flag to know which screen is called last 
                    Session.Add(StrScreenID & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    '-- Get the Current Screen Lisf Of Values for Journal Table
                    AsgnEntColintoStorage()
                    '-- Assign collection
                    AsgnDsfldsintoSession()

                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMid & "&SCR=" & StrScreenID & "&MPT=" & StrMPT & "&CHILD=" & "YES", False)
                    Else

                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMid & "&SCR=" & StrScreenID & "&MPT=" & StrMPT, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    '-- Get the Current Screen Lisf Of Values for Journal Table
                    AsgnEntColintoStorage()
                    '-- Assign collection
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                '-- Call Audit Trial Function while Click on GetHistory Button
                If Not blnFrmShowMsg Then

                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")

                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    '-- Just Flag to know which screen is called last 
                    Session.Add(StrScreenID & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    '-- Get the Current Screen Lisf Of Values for Journal Table
                    AsgnEntColintoStorage()
                    '-- Assign collection
                    AsgnDsfldsintoSession()

                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMid & "&SCR=" & StrScreenID & "&MPT=" & StrMPT & "&CHILD=" & "YES", False)
                    Else

                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMid & "&SCR=" & StrScreenID & "&MPT=" & StrMPT, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    '-- Get the Current Screen Lisf Of Values for Journal Table
                    AsgnEntColintoStorage()
                    '-- Assign collection
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                '-- Call Audit Trial Function while Click on GetUnAuthorised Button
                If Not blnFrmShowMsg Then

                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")

                End If

                If FnRtnColValue("evOprtnTag") = "V" Then
                    '-- Just Flag to know which screen is called last 
                    Session.Add(StrScreenID & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    '-- Get the Current Screen Lisf Of Values for Journal Table
                    AsgnEntColintoStorage()
                    '-- Assign collection
                    AsgnDsfldsintoSession()

                    '-- If Page is Child page then Redirect it to Add Page Otherwise Redirect to Current Page
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMid & "&SCR=" & StrScreenID & "&MPT=" & StrMPT & "&CHILD=" & "YES", False)
                    Else

                        Response.Redirect(StrAddPageName & "?ACR=" & StrAccessRights & "&MID=" & StrMid & "&SCR=" & StrScreenID & "&MPT=" & StrMPT, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U")
                    ProcGetUnauthorised()
                    '-- Get the Current Screen Lisf Of Values for Journal Table
                    AsgnEntColintoStorage()
                    '-- Assign collection
                    AsgnDsfldsintoSession()
                End If
            End If
        Catch
            Throw
        End Try

    End Function

    Private Function FnGetIt()
        Try

            Dim StrUpper As String
            StrUpper = Request.Form("txtGetIt").ToUpper
            Dim objScr As New Collection

            '--- Calling Authoritaion Dll to check wheher User has access rights or Not
            objScr = objUIFunctions.FnGetItCommon(StrUpper, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))

            '-- If UserAccess is True Then Loading the Screens other wise Existing
            If IsNothing(objScr) Then
                '-- Setting focus to the Get It Txt Box 
                SetFocus("txtGetIt")
                Exit Function
            End If

            '-- To know that BackEnd Call is Success
            Session("BtnTriggered") = "btnGetIt"

            If objScr("HasValues") = -1 Then
                '-- Saving current page Mnuid, ScrId, ScrType, ScrPath and AccessRights into Var 
                Dim StrHdnPgeQryStrVal As String = HdnPageQryStrVal.Value
                '-- Assigning other Screen Mnuid, ScrId, ScrType, ScrPath, AccessRights into Hidden Values which is used for quering purpose
                HdnPageQryStrVal.Value = objScr("MnuId") + "|"
                HdnPageQryStrVal.Value += objScr("ScreenId") + "|"
                HdnPageQryStrVal.Value += objScr("MenuPath") + "|"
                HdnPageQryStrVal.Value += objScr("AccessRights")

                '-- Here we released the blocked Old screen Values and Blocked current Screen
                Session.Item(objScr("ScreenId") & "CALLED") = objScr("ScrAcronym") + StrSeperator
                Session.Item(objScr("ScreenId") & "CALLED") += objScr("ScrType") + StrSeperator
                Session.Item(objScr("ScreenId") & "CALLED") += objScr("Mode") + StrSeperator
                Session.Item(objScr("ScreenId") & "CALLED") += objScr("KeyFields")

                '-- Created Print Toolbar Action to pass the Print Screens Event
                Session.Item(objScr("ScreenId") & "PrntTlBarAXN") = objScr("Mode")
                If (objScr("SplitLength") > 1) Then
                    Select Case UCase(objScr("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", objScr("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", objScr("PageType"))
                        Case Else
                            Response.Redirect(objScr("PageType"), False)
                    End Select
                Else
                    Response.Redirect(objScr("PageType"), False)
                End If
                '-- MenuPath is Assigned to Page Level Var '-- HdnPageQryStrVal is Assigned with old Values
                HdnPageQryStrVal.Value = StrHdnPgeQryStrVal
            End If

        Catch
            Throw
        End Try

    End Function

#End Region

#Region "Dynamic Screen Generation"

    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim IntColCounter As Integer
            Dim StrOriginalValue As Object

            For IntColCounter = 0 To UBound(ColnEntVar)

                If ColnEntVar(IntColCounter)("NAME") = ItemName Then
                    StrOriginalValue = ColnEntVar(IntColCounter)("INNERTEXT")
                    ColnEntVar(IntColCounter).Remove("INNERTEXT")

                    If Append Then
                        ColnEntVar(IntColCounter).Add(StrOriginalValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(IntColCounter).Add(ItemValue, "INNERTEXT")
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
            Dim IntColCounter As Integer

            If Not IsNothing(ColnEntVar) Then
                For IntColCounter = 0 To UBound(ColnEntVar)

                    If ColnEntVar(IntColCounter)("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(IntColCounter)("INNERTEXT")
                        Exit For
                    End If

                Next
            End If

        Catch
            Throw
        End Try

    End Function

#End Region

#Region "Msg Is Of Same Type and How It is Exists"

    'This Function is used to Check whether that type of Error Msges is Being  Loaded
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XDoc As XmlDocument
            Dim XErrMsg As XmlNode
            Dim ErrNodeCount As Integer

            XDoc = New XmlDocument()

            XDoc.LoadXml(StrXML)
            XErrMsg = XDoc.SelectSingleNode("ERRMSG")

            ErrNodeCount = XErrMsg.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count

            If ErrNodeCount > 0 Then
                Return True
            End If

        Catch
            Throw
        End Try
    End Function

    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, _
                                      ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try

            Dim MsgBoxSet As XmlElement

            MsgBoxSet = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")

            StrBtnType = MsgBoxSet("BTNTYPE").InnerText
            StrDefFocus = MsgBoxSet("DEFFOCUS").InnerText
            StrDefEvent = MsgBoxSet("DEFEVENT").InnerText

            MsgBoxSet = Nothing

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Msg XML Proc"

    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)

        'This function is Called after UIHost, Authorization, DBHost Layer and Journal Layer
        'Here different message actions performed based on the XML, The PageLoad sub[must check whether the process is success or with error either with message
        'If that process completley sucess with return not the code load the data form the database

        Try

            '--- Load the Return Value XML into XMLDoc
            Dim XDoc As XmlDocument
            XDoc = New XmlDocument()


            Dim StrBtnType, StrDefFocus, StrDefEvent As String

            XDoc.LoadXml(StrRtnErrMsg)
            Dim XRoot As XmlNode
            XRoot = XDoc.SelectSingleNode("ERRMSG")
            If XRoot.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "CN", "AP"
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        Dim BlnIsBRMsgExist As Boolean
                        BlnIsBRMsgExist = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                        If BlnIsBRMsgExist Then

                            StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", " Do You Want to Continue? ")
                            StrBtnType = "yesno"
                            StrDefFocus = "yes"
                            StrDefEvent = "no"
                        End If
                End Select
            End If

            '-- Here Value of E Is which is user Called Delete  and There is No other Msg Left Then we can Load all Values  
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
            Else

                '-- Show the Javascript Call For Display Information

                '----- Here For Each Action How The After Tool Bar Action JS Should Be Executed 
                Dim StrShowMsg As String


                StrShowMsg = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & StrBtnType & "', 'Alert',true,'" & StrDefFocus & "','" & StrDefEvent & "');"

                If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                    Dim StrScrType As String
                    If Me.ViewState("ScrType") <> Nothing Then
                        StrScrType = Me.ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)


                    StrShowMsg = StrShowMsg & "FnAfterTBaction('" & Trim(StrScrType) & "');"
                ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    Dim StrScrType As String
                    If Me.ViewState("ScrType") <> Nothing Then
                        StrScrType = Me.ViewState("ScrType")
                    Else
                        If blnHasChildPage Then
                            StrScrType = "Y"
                        Else
                            StrScrType = "N"
                        End If
                    End If
                    HdnScrType.Value = Trim(StrScrType)
                    StrShowMsg = StrShowMsg & "objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
                End If

                StrShowMsg = StrShowMsg & "</SCRIPT>"
                '-- After Executing the Process we can put the values of StrRtnErrMsg into state bags to Preserve
                Me.RegisterStartupScript("ErrorMsg", StrShowMsg)
                Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
            End If

        Catch
            Throw
        End Try

    End Function

    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String

        Try
            Dim XDoc As XmlDocument
            Dim XErrMsg As XmlElement

            XDoc = New XmlDocument()
            XDoc.LoadXml(XMLStr)

            XErrMsg = CType(XDoc.GetElementsByTagName(TagName).Item(0), XmlElement)
            XErrMsg.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value
            Return XDoc.InnerXml
        Catch
            Throw
        End Try

    End Function

    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try
            Dim XDoc As XmlDocument
            Dim XNodeLst As XmlNodeList

            XDoc = New XmlDocument

            XDoc.LoadXml(Str)

            XNodeLst = XDoc.GetElementsByTagName(TagName)

            If XNodeLst.Count() > 0 Then
                Return XNodeLst(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Retrives Values from Page Hiden Field"

    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim StrArr(4) As String
            StrArr = Split(Value, "|")

            If StrArr.Length >= ForMenuOrScreenOrPathOrRights Then
                FnRetPageHdnVal = StrArr(ForMenuOrScreenOrPathOrRights - 1)
            Else

                FnRetPageHdnVal = ""
            End If

        Catch
            Throw
        End Try

    End Function

#End Region

#Region "Function to get the ScreenID in the UnAuthorized Mode based on the Parameters"

    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrUnAuthorizedId(2) As String
            '-- Unique Id is created with User Id and Date&Time 
            Dim strUnqId As String = Session("UNQID")
            StrUnAuthorizedId = objUIFunctions.FnGetUnAuthorizedId(strUnqId, MenuId, KeyFields)
            Return StrUnAuthorizedId

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Function to Initialise Screen Sessions"

    Private Function FnInitScrSessions()
        Try
            '-- Hdn Page Query String Values holds 4 Types of strings like MenuId = 0001, ScreenId = 123, Screen Type = Details, AccessRights = a~e~c~r~v wrt. Page here
            '-- when we receive form different page it holds old page values
            Dim StrHdnPageQryStrVal As String
            StrHdnPageQryStrVal = HdnPageQryStrVal.Value
            '-- If we receives parameters from the Parent Screen they will be stored in session to use on Child screen
            If Not Request.QueryString("MID") = "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") + "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrHdnPageQryStrVal, 1) + "|"
            End If
            If Not Request.QueryString("SCR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrHdnPageQryStrVal, 2) + "|"
            End If
            If Not Request.QueryString("MPT") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") + "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrHdnPageQryStrVal, 3) + "|"
            End If
            If Not Request.QueryString("ACR") = "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrHdnPageQryStrVal, 4)
            End If

            If Not FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) = "" Then
                '-- Taking  all AccessRights Based on the ScreenId  
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If

        Catch
            Throw
        End Try
    End Function

#End Region


End Class
