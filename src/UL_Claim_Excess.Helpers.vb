Imports System.Xml
Imports Microsoft.VisualBasic
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.IO
Imports OM_CustInfo
Imports DAL_CustInfo
Imports System.Data.SqlClient
Imports TTCustInfoWeb.clsEnquiry.DAL_Enquiry
Imports WELNONOFRW.FRW.TTAuditTrail
Imports TTDateWeb

Partial Class UL_Claim_Excess
    Inherits System.Web.UI.Page

#Region "Variables Declaration"
    'Audit Trial  VA is declared here for function
    'Audit Trial  VA is End here for function

#End Region

    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrMnuId As String

            StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrScrId As String

            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMpt As String

            StrMpt = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrAcr As String

            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Select Case ToolTxt.Value.Trim  'Assigning respective AcessFlag of the tool clicked
                Case "G"
                    'AUDIT TRIAL for GETDRAFT
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    'AUDIT TRIAL for GETDRAFT End
                    If FnRtnColValue("evOprtnTag") = "V" Then  'Setting the Called flag refered by Search Page for showing the values
                        Session.Add(StrScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", "G")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        'Redirecting  to access screen or the alone screen
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMpt & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "G")
                        ProcGetDraftAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()


                    End If
                Case "H"
                    'AUDIT TRIAL for HISTORY
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    'AUDIT TRIAL for HISTORY End
                    If FnRtnColValue("evOprtnTag") = "V" Then  'Setting the Called flag refered by Search Page for showing the values
                        Session.Add(StrScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", "H")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        'Redirecting  to access screen or the alone screen
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMpt & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMpt, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", "H")
                        ProcGetHistoryAction()
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()


                    End If
                Case "U"
                    'AUDIT TRIAL for GETUNAUTHORISED
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    'AUDIT TRIAL for GETUNAUTHORISED End
                    If FnRtnColValue("evOprtnTag") = "V" Then  'Setting the Called flag refered by Search Page for showing the values
                        Session.Add(StrScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", "U")
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        'Redirecting  to access screen or the alone screen
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMpt & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMpt, False)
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
    Private Function FnGetIt()
        Try
            Dim TXTGETITVal As String = Request.Form("txtGetIt").ToUpper
            Dim CollVar As Collection = New Collection
            Dim StrPrevScrQS As String
            CollVar = objUIFunctions.FnGetItCommon(TXTGETITVal, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(CollVar) Then
                SetFocus("txtGetIt")

                Exit Function
            Else
                Session("BtnTriggered") = "btnGetIt"
                If CollVar.Item("HasValues") = -1 Then
                    StrPrevScrQS = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = CollVar.Item("MnuId") + "|"
                    HdnPageQryStrVal.Value += CollVar.Item("ScreenId") + "|"
                    HdnPageQryStrVal.Value += CollVar.Item("MenuPath") + "|"
                    HdnPageQryStrVal.Value += CollVar.Item("AccessRights")
                    Session.Item(CollVar.Item("ScreenId") & "CALLED") = CollVar.Item("ScrAcronym") + StrSeperator
                    'Setting the Called flag refered by Search Page for showing the values
                    Session.Item(CollVar.Item("ScreenId") & "CALLED") += CollVar.Item("ScrType") + StrSeperator
                    Session.Item(CollVar.Item("ScreenId") & "CALLED") += CollVar.Item("Mode") + StrSeperator
                    Session.Item(CollVar.Item("ScreenId") & "CALLED") += CollVar.Item("KeyFields")

                    Session.Item(CollVar.Item("ScreenId") & "PrntTlBarAXN") = CollVar.Item("Mode")

                    If CollVar.Item("SplitLength") > 1 Then
                        Select Case UCase(CollVar.Item("ScrType"))
                            Case "EV"
                                Session.Item("evScrType") = "EV"
                                RegisterStartupScript("OpenNewWindow", CollVar.Item("PageType"))
                            Case "N"
                                RegisterStartupScript("OpenNewWindow", CollVar.Item("PageType"))
                            Case Else
                                Response.Redirect(CollVar.Item("PageType"), False)
                        End Select
                    Else
                        Response.Redirect(CollVar.Item("PageType"), False)
                    End If
                    HdnPageQryStrVal.Value = StrPrevScrQS

                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Changes Appends the value for the Given Item in the collection
    ''' </summary>
    ''' <param name="ItemName">Item Name</param>
    ''' <param name="ItemValue">Item Value to change</param>
    ''' <param name="Append">If true,it appends the Value.Else replace with new value</param>
    ''' <remarks></remarks>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Try
            Dim LoopCount As Integer
            Dim ColCount As Integer
            Dim OldValue As Object
            ColCount = UBound(ColnEntVar)
            For LoopCount = 0 To ColCount
                If ColnEntVar(LoopCount).Item("NAME") = ItemName Then
                    OldValue = ColnEntVar(LoopCount).Item("INNERTEXT")
                    ColnEntVar(LoopCount).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(LoopCount).Add(OldValue + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(LoopCount).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Function returns the Values for the given Item in the collection
    ''' </summary>
    ''' <param name="ItemName">Element in the collection</param>
    ''' <returns>value in string datatype</returns>
    ''' <remarks></remarks>
    Public Function FnRtnColValue(ByVal ItemName As String) As String
        Try
            FnRtnColValue = ""
            Dim LoopCount As Integer
            Dim ColCount As Integer
            If Not IsNothing(ColnEntVar) Then
                ColCount = UBound(ColnEntVar)
                For LoopCount = 0 To ColCount
                    If ColnEntVar(LoopCount).Item("NAME") = ItemName Then
                        FnRtnColValue = ColnEntVar(LoopCount).Item("INNERTEXT")
                        Exit Function
                    End If
                Next
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    '''''  Function Which Checks whether Particular MsgType is Exists in the XML Structure Which is Passed
    ''' </summary>
    ''' <param name="StrXML">XML Structure Which is Need to be Checked</param>

    ''' <param name="MsgType">Msg Type for Eg.: Process,Exceptions etc...</param>
    ''' <returns>True or False</returns>
    ''' <remarks></remarks>
    Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
        Try
            Dim XDoc As XmlDocument
            Dim XeRoot As XmlNode
            Dim MsgCount As Integer

            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrXML)

            XeRoot = XDoc.SelectSingleNode("ERRMSG")
            MsgCount = XeRoot.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
            If MsgCount > 0 Then FnIsMsgTypeExist = True

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Retrieves the Msg Box Settings from XML DOC
    ''' </summary>
    ''' <param name="XDoc">XML Document</param>
    ''' <param name="StrBtnType">Button Type for Eg.: yesno,ok etc...</param>
    ''' <param name="StrDefFocus">Default Focus to Specified button when Page Loads</param>
    ''' <param name="StrDefEvent">Default Focus to Specified button and fires Click Event</param>
    ''' <remarks></remarks>
    Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
        Try
            Dim ChildNode As XmlElement

            ChildNode = XDoc.SelectSingleNode("ERRMSG").Item("MSGBOXSET")
            StrBtnType = ChildNode.Item("BTNTYPE").InnerText
            StrDefFocus = ChildNode.Item("DEFFOCUS").InnerText
            StrDefEvent = ChildNode.Item("DEFEVENT").InnerText
            ChildNode = Nothing
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Generates Script for Build Function of Menu and Register the Script to Show the Error Message Page
    ''' </summary>
    ''' <param name="Action">Current Action For Eg.: Save Clicked,Verify Clicked etc...</param>
    ''' <param name="AfterTbAction">Boolean variable Which Raised Error Message After Save or Modify Action</param>
    ''' <remarks></remarks> 
    Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
        Try
            Dim XDoc As XmlDocument
            Dim XeRoot As XmlNode
            Dim FinalScript As String
            Dim StrBtnType, StrDefFocus, StrDefEvent As String
            Dim StrScrType As String

            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(StrRtnErrMsg)
            XeRoot = XDoc.SelectSingleNode("ERRMSG")

            'when xml contain Msg box setting
            If XeRoot.SelectNodes("MSGBOXSET").Count > 0 Then
                FnMsgBoxSettings(XDoc, StrBtnType, StrDefFocus, StrDefEvent)
            Else
                'when xml does not contain MsgBoxSet
                Select Case Action
                    Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "CN", "AP" 'Show OK Button
                        StrBtnType = "ok"
                        StrDefFocus = "ok"
                        StrDefEvent = "ok"
                    Case "C", "A", "E"
                        Dim MsgExist As Boolean
                        MsgExist = FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions"))
                        If MsgExist = True Then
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

            'If XSD is not loaded or DB connection not open then Error occured
            'while Loading the XSD or while fetching the record from DB.
            If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
                FnRetriveFromDs()
                Exit Function
            End If

            FinalScript = "<SCRIPT language='javascript'>FnDispMsg('" & System.Web.HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & _
                                System.Web.HttpUtility.JavaScriptStringEncode(StrBtnType) & "', 'Alert',true,'" & _
                                System.Web.HttpUtility.JavaScriptStringEncode(StrDefFocus) & "','" & _
                                System.Web.HttpUtility.JavaScriptStringEncode(StrDefEvent) & "');"
            If AfterTbAction And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) Then
                'this is for after save  or modify  we may not get the value in the
                'hidden variable .if the screen has child then we will get the value .
                'if the user clicks the save in less time then this will come in to effect.
                If Me.ViewState("ScrType") <> Nothing Then
                    StrScrType = ViewState("ScrType")
                ElseIf blnHasChildPage = True Then
                    StrScrType = "Y"
                Else
                    StrScrType = "N"
                End If

                HdnScrType.Value = Trim(StrScrType)
                FinalScript = FinalScript & "FnAfterTBaction('" & Trim(StrScrType) & "');"
            ElseIf FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) Then
                ToolTxt.Value = Me.ViewState("PreTBAction")
                If Me.ViewState("ScrType") <> Nothing Then
                    StrScrType = ViewState("ScrType")
                ElseIf blnHasChildPage = True Then
                    StrScrType = "Y"
                Else
                    StrScrType = "N"
                End If
                HdnScrType.Value = Trim(StrScrType)
                FinalScript = FinalScript & _
                    "objTB.Build('" & Trim(StrScrType) & "');" & _
                    "objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');"
            End If
            FinalScript = FinalScript & "</SCRIPT>"
            RegisterStartupScript("ErrorMsg", FinalScript)
            ViewState("StrRtnErrMsg") = StrRtnErrMsg


        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Set the Value for the Given Tag in the XML String Passed
    ''' </summary>
    ''' <param name="XMLStr">XML Data</param>
    ''' <param name="TagName">Tag Name</param>
    ''' <param name="value">Value for the Given TagName</param>
    ''' <returns>XML string</returns>
    ''' <remarks></remarks>
    Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
        Try

            Dim XDoc As XmlDocument
            Dim xe As XmlElement
            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(XMLStr)


            xe = XDoc.GetElementsByTagName(TagName).Item(0)
            xe.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") + value

            Return XDoc.InnerXml
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the Value of Given Tag From XML String Passed
    ''' </summary>
    ''' <param name="Str">XML String</param>
    ''' <param name="TagName">TagName</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
        Try

            Dim XDoc As XmlDocument
            XDoc = New XmlDocument
            XDoc.XmlResolver = Nothing
            XDoc.LoadXml(Str)

            Dim XNodeList As XmlNodeList
            XNodeList = XDoc.GetElementsByTagName(TagName)

            If XNodeList.Count > 0 Then
                Return XNodeList(0).InnerXml
            Else
                Return ""
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Funtion Returns a particular indexed value from Page Hidden variable
    ''' </summary>
    ''' <param name="Value">i.e. HdnPageQryStrVal value</param>
    ''' <param name="ForMenuOrScreenOrPathOrRights">1-Menu 2-Screen 3-Path 4-Rights</param>
    ''' <returns>Value in String</returns>
    ''' <remarks></remarks>
    Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
        Try
            Dim ReturnValue() As String
            ReDim ReturnValue(4)
            ReturnValue = Split(Value, "|")
            If ReturnValue.Length < ForMenuOrScreenOrPathOrRights Then
                Return ""
            Else
                Return ReturnValue(ForMenuOrScreenOrPathOrRights - 1)
            End If

        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' It Returns the Unauthorized Id
    ''' </summary>
    ''' <param name="MenuId">MenuId</param>
    ''' <param name="KeyFields">KeyFields</param>
    ''' <returns>string array having Id and Unauthorized flag along with Unauthorized ID</returns>
    ''' <remarks></remarks>
    Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
        Try
            Dim StrResult(2) As String

            Dim UnqId As String
            UnqId = Session("UNQID")
            StrResult = objUIFunctions.FnGetUnAuthorizedId(UnqId, MenuId, KeyFields)
            'StrResult(Index of KeyFields,While Getting UnAuth Id,If UnAuth ID Exists the Corresponding Id

            Return StrResult
        Catch
            Throw
        End Try
    End Function
    Private Function FnInitScrSessions()
        Try

            Dim StrPrvQS As String
            StrPrvQS = HdnPageQryStrVal.Value
            If Request.QueryString("MID") <> "" Then
                HdnPageQryStrVal.Value = Request.QueryString("MID") & "|"
            Else
                HdnPageQryStrVal.Value = FnRetPageHdnVal(StrPrvQS, 1) & "|"
            End If
            If Request.QueryString("SCR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("SCR") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPrvQS, 2) & "|"
            End If
            If Request.QueryString("MPT") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("MPT") & "|"
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPrvQS, 3) & "|"
            End If
            If Request.QueryString("ACR") <> "" Then
                HdnPageQryStrVal.Value += Request.QueryString("ACR")
            Else
                HdnPageQryStrVal.Value += FnRetPageHdnVal(StrPrvQS, 4)
            End If
            If FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) <> "" Then
                HdnStrTag.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            End If
        Catch
            Throw
        End Try
    End Function

End Class
