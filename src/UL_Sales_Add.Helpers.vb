Imports System.Xml

Imports WELNONOFRW.FRW

Imports System.Web.UI

Partial Public Class UL_Sales_Add
  Inherits System.Web.UI.Page

#Region "Toolbar Functionality"


  Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
    Try
      Dim StrMnuId, StrScrId, StrMnuPath, StrAccRights As String
      StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
      StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
      StrMnuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
      StrAccRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

      If ToolTxt.Value.Trim = "G" Then 'Get Draft

        If blnFrmShowMsg = False Then
          objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
        End If

        If FnRtnColValue("evOprtnTag") = "V" Then 'Add mode
          Session.Add(StrScrId & "CALLED", "G")
          FnChangeColValues("evOprtnTag", "G")
          AsgnEntColintoStorage()
          AsgnDsfldsintoSession()
          If IsChildPage = True Then
            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&" & "MID=" & StrMnuId & "&" & "SCR=" & StrScrId & "&" & "MPT=" & StrMnuPath & "&" & "SCRTYP=" & StrScrType & "&CHILD=YES", False)
          Else
            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&" & "MID=" & StrMnuId & "&" & "SCR=" & StrScrId & "&" & "MPT=" & StrMnuPath & "&" & "SCRTYP=" & StrScrType, False)
          End If
        Else
          FnChangeColValues("evOprtnTag", "G") 'Get Draft
          ProcGetDraftAction()
          AsgnEntColintoStorage()
          AsgnDsfldsintoSession()
        End If
      ElseIf ToolTxt.Value.Trim = "H" Then
        If blnFrmShowMsg = False Then
          objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
        End If

        If FnRtnColValue("evOprtnTag") = "V" Then
          Session.Add(StrScrId & "CALLED", "H")
          FnChangeColValues("evOprtnTag", "H")
          AsgnEntColintoStorage()
          AsgnDsfldsintoSession()
          If IsChildPage = True Then
            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&" & "MID=" & StrMnuId & "&" & "SCR=" & StrScrId & "&" & "MPT=" & StrMnuPath & "&" & "SCRTYP=" & StrScrType & "&CHILD=YES", False)
          Else
            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&" & "MID=" & StrMnuId & "&" & "SCR=" & StrScrId & "&" & "MPT=" & StrMnuPath & "&" & "SCRTYP=" & StrScrType, False)
          End If
        Else
          FnChangeColValues("evOprtnTag", "H") 'History
          ProcGetHistoryAction()
          AsgnEntColintoStorage()
          AsgnDsfldsintoSession()
        End If
      ElseIf ToolTxt.Value.Trim = "U" Then 'Get Unauthorised
        If blnFrmShowMsg = False Then
          objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
        End If

        If FnRtnColValue("evOprtnTag") = "V" Then
          Session.Add(StrScrId & "CALLED", "U")
          FnChangeColValues("evOprtnTag", "U")
          AsgnEntColintoStorage()
          AsgnDsfldsintoSession()
          If IsChildPage = True Then
            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&" & "MID=" & StrMnuId & "&" & "SCR=" & StrScrId & "&" & "MPT=" & StrMnuPath & "&" & "SCRTYP=" & StrScrType & "&CHILD=YES", False)
          Else
            Response.Redirect(StrAddPageName & "?ACR=" & StrAccRights & "&" & "MID=" & StrMnuId & "&" & "SCR=" & StrScrId & "&" & "MPT=" & StrMnuPath & "&" & "SCRTYP=" & StrScrType, False)
          End If
        Else
          FnChangeColValues("evOprtnTag", "U") 'Get Unauthorised
          ProcGetUnauthorised()
          AsgnEntColintoStorage()
          AsgnDsfldsintoSession()
        End If
      End If
    Catch Ex As Exception
      Throw
    End Try
  End Function

#End Region

#Region "Btn Click to switch over HTML page"


  Private Function FnGetIt()
    Try
      Dim strChosenVal As String = Request.Form("txtGetIt").ToUpper
      Dim CollDet As New Collection
      CollDet = objUIFunctions.FnGetItCommon(strChosenVal, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
      If IsNothing(CollDet) = True Then
        SetFocus("txtGetIt")
        Exit Function
      Else
        Session("BtnTriggered") = "btnGetIt"
        If CollDet("HasValues") = -1 Then
          Dim strOld As String = HdnPageQryStrVal.Value
          HdnPageQryStrVal.Value = CollDet("MnuId") + "|"
          HdnPageQryStrVal.Value += CollDet("ScreenId") + "|"
          HdnPageQryStrVal.Value += CollDet("MenuPath") + "|"
          HdnPageQryStrVal.Value += CollDet("AccessRights")
          Session.Item(CollDet("ScreenId") & "CALLED") = CollDet("ScrAcronym") + StrSeperator
          Session.Item(CollDet("ScreenId") & "CALLED") = Session.Item(CollDet("ScreenId") & "CALLED") + CollDet("ScrType") + StrSeperator
          Session.Item(CollDet("ScreenId") & "CALLED") = Session.Item(CollDet("ScreenId") & "CALLED") + CollDet("Mode") + StrSeperator
          Session.Item(CollDet("ScreenId") & "CALLED") = Session.Item(CollDet("ScreenId") & "CALLED") + CollDet("KeyFields")
          Session(CollDet("ScreenId") & "PrntTlBarAXN") = CollDet("Mode")
          If CollDet("SplitLength") > 1 Then
            If UCase(CollDet("ScrType")) = "EV" Then
              Session("evScrType") = "EV"
              RegisterStartupScript("OpenNewWindow", CollDet("PageType"))
            ElseIf UCase(CollDet("ScrType")) = "N" Then
              RegisterStartupScript("OpenNewWindow", CollDet("PageType"))
            Else
              Response.Redirect(CollDet("PageType"), False)
            End If
          Else
            Response.Redirect(CollDet("PageType"), False)
          End If
          HdnPageQryStrVal.Value = strOld
        End If
      End If
    Catch Ex As Exception
      Throw
    End Try
  End Function

  Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
    Try
      Dim TempVar As Object
      Dim iCnt As Integer
      For iCnt = 0 To UBound(ColnEntVar)
        If ColnEntVar(iCnt).Item("NAME") = ItemName Then
          TempVar = ColnEntVar(iCnt).Item("INNERTEXT")
          ColnEntVar(iCnt).Remove("INNERTEXT")
          If Append Then
            ColnEntVar(iCnt).Add(TempVar + ItemValue, "INNERTEXT")
          Else
            ColnEntVar(iCnt).Add(ItemValue, "INNERTEXT")
          End If
        End If
      Next
    Catch Ex As Exception
      Throw
    End Try
  End Function
  Public Function FnRtnColValue(ByVal ItemName As String) As String
    Try
      FnRtnColValue = ""
      Dim iCnt As Integer
      If IsNothing(ColnEntVar) = False Then
        For iCnt = 0 To UBound(ColnEntVar)
          If ColnEntVar(iCnt).Item("NAME") = ItemName Then
            FnRtnColValue = ColnEntVar(iCnt).Item("INNERTEXT")
            Exit For
          End If
        Next
      End If
    Catch Ex As Exception
      Throw
    End Try
  End Function

  ''' <summary>
  ''' check the xml string in any specific message type exist
  ''' </summary>
  Private Function FnIsMsgTypeExist(ByVal StrXML As String, ByVal MsgType As String) As Boolean
    Dim XmlNd As XmlNode
    Dim MsgCount As Integer
    Try
      Dim MsgXDoc As New XmlDocument
      MsgXDoc.XmlResolver = Nothing
      MsgXDoc.LoadXml(StrXML)
      XmlNd = MsgXDoc.SelectSingleNode("ERRMSG")
      MsgCount = XmlNd.SelectNodes("*[translate(name(), 'abcdefghijklmnopqrstuvwxyz', 'ABCDEFGHIJKLMNOPQRSTUVWXYZ') = '" & UCase(MsgType) & "']").Count
      If MsgCount > 0 Then FnIsMsgTypeExist = True
    Catch Ex As Exception
      Throw
    End Try
  End Function
  Private Function FnMsgBoxSettings(ByVal XDoc As XmlDocument, ByRef StrBtnType As String, ByRef StrDefFocus As String, ByRef StrDefEvent As String)
    Try
      Dim XmlNd As XmlElement
      XmlNd = XDoc.SelectSingleNode("ERRMSG")("MSGBOXSET")
      StrBtnType = XmlNd("BTNTYPE").InnerText
      StrDefFocus = XmlNd("DEFFOCUS").InnerText
      StrDefEvent = XmlNd("DEFEVENT").InnerText
      XmlNd = Nothing
    Catch Ex As Exception
      Throw
    End Try
  End Function

  Private Function FnShowMsgPage(ByVal Action As String, Optional ByVal AfterTbAction As Boolean = False)
    Try
      Dim XDoc As XmlNode
      Dim StrMsg As String
      Dim strBtnTyp As String
      Dim strScrTyp As String
      Dim strDefFocus As String
      Dim strDefEvent As String
      Dim StrChildMsg As String

      Dim ErrXDoc As New XmlDocument
      ErrXDoc.XmlResolver = Nothing
      ErrXDoc.LoadXml(StrRtnErrMsg)
      XDoc = ErrXDoc.SelectSingleNode("ERRMSG")


      If XDoc.SelectNodes("MSGBOXSET").Count > 0 Then
        ' this StrRtnErrMsg having message box setting info
        FnMsgBoxSettings(ErrXDoc, strBtnTyp, strDefFocus, strDefEvent)
      Else

        Select Case Action
          Case "F", "V", "D", "N", "M", "R", "H", "G", "U", "PB", "Z", "AP", "P" 'Frd, validate, delete, Save, Modify, Revoke, History
            strBtnTyp = "ok"
            strDefFocus = "ok"
            strDefEvent = "ok"
          Case "C", "A", "E" 'Close,Reopen,Authorize
            If FnIsMsgTypeExist(StrRtnErrMsg, UCase("BRExceptions")) = True Then
              StrRtnErrMsg = FnSetTagValue(StrRtnErrMsg, "MSGVALUE", objTdll.FNReadResource("P038", strlang, "MSG"))
              strBtnTyp = "yesno"
              strDefFocus = "yes"
              strDefEvent = "no"
            Else
              strBtnTyp = "ok"
              strDefFocus = "ok"
              strDefEvent = "ok"
            End If
          Case "CN"
            If blnHasChildPage = True Then
              StrChildMsg = objTdll.FNReadResource("P039", strlang, "MSG")
              strBtnTyp = "yesno"
              strDefFocus = "yes"
              strDefEvent = "yes"
            Else
              strBtnTyp = "ok"
              strDefFocus = "ok"
              strDefEvent = "ok"
            End If
        End Select
      End If

      If Action = "E" And FnGetTagValue(StrRtnErrMsg, "MSGVALUE") = "" Then
        FnRetriveFromDs()
        Exit Function
      End If

      StrMsg = "<SCRIPT language='javascript'>FnDispMsg('" & HttpUtility.JavaScriptStringEncode(StrRtnErrMsg) & "','','','" & strBtnTyp & "', 'Alert',true,'" & strDefFocus & "','" & strDefEvent & "','" & HttpUtility.JavaScriptStringEncode(StrChildMsg) & "');"

      If AfterTbAction = True And FnIsMsgTypeExist(StrRtnErrMsg, UCase("Process")) = True Then
        If Me.ViewState("ScrType") <> Nothing Then
          strScrTyp = ViewState("ScrType")
        Else

          If blnHasChildPage = True Then
            strScrTyp = "Y"
          Else
            strScrTyp = "N"
          End If
        End If
        HdnScrType.Value = Trim(strScrTyp)
        StrMsg = StrMsg & "FnAfterTBaction('" & Trim(strScrTyp) & "');"
      Else
        If FnIsMsgTypeExist(StrRtnErrMsg, UCase("Validations")) = True Then
          ToolTxt.Value = ViewState("PreTBAction")
          If Me.ViewState("ScrType") <> Nothing Then
            strScrTyp = Me.ViewState("ScrType")
          Else

            If blnHasChildPage = True Then
              strScrTyp = "Y"
            Else
              strScrTyp = "N"
            End If
          End If
          HdnScrType.Value = Trim(strScrTyp)
          StrMsg = StrMsg & "objTB.Build('" & Trim(strScrTyp) & "');objTB.fnChangeTBBtn('" & Trim(strScrTyp) & "');"
        End If
      End If

      StrMsg = StrMsg & "</SCRIPT>"
      RegisterStartupScript("ErrorMsg", StrMsg)
      Me.ViewState("StrRtnErrMsg") = StrRtnErrMsg
    Catch Ex As Exception
      Throw
    End Try
  End Function

  Private Function FnSetTagValue(ByVal XMLStr As String, ByVal TagName As String, ByVal value As String) As String
    Try
      Dim ErrXDoc As New XmlDocument
      ErrXDoc.XmlResolver = Nothing
      ErrXDoc.LoadXml(XMLStr)
      Dim xmllst As XmlElement
      xmllst = CType(ErrXDoc.GetElementsByTagName(TagName).Item(0), XmlElement)
      xmllst.InnerXml = FnGetTagValue(XMLStr, "MSGVALUE") & value
      Return ErrXDoc.InnerXml
    Catch Ex As Exception
      Throw
    End Try
  End Function

  Private Function FnGetTagValue(ByVal Str As String, ByVal TagName As String) As String
    Try
      Dim ErrXDoc As New XmlDocument
      ErrXDoc.XmlResolver = Nothing
      ErrXDoc.LoadXml(Str)
      Dim xmllst As XmlNodeList
      xmllst = ErrXDoc.GetElementsByTagName(TagName)
      If xmllst.Count > 0 Then
        Return xmllst(0).InnerXml
      Else
        Return ""
      End If
    Catch Ex As Exception
      Throw
    End Try
  End Function

  Private Function FnRetPageHdnVal(ByVal Value As String, ByVal ForMenuOrScreenOrPathOrRights As Integer) As String
    Try
      Dim StrHdnVal(4) As String
      StrHdnVal = Split(Value, "|")
      If StrHdnVal.Length >= ForMenuOrScreenOrPathOrRights Then
        FnRetPageHdnVal = StrHdnVal(ForMenuOrScreenOrPathOrRights - 1)
      Else
        FnRetPageHdnVal = ""
      End If
    Catch Ex As Exception
      Throw
    End Try
  End Function

  ''' <summary>
  ''' used to redirect to unauthorised screen
  ''' </summary>
  Private Function FnGetUnAuthorizedId(ByVal MenuId As String, ByVal KeyFields As String)
    Try
      Dim strUnAuth(2) As String
      Dim strUNQID As String
      strUNQID = Session("UNQID")
      strUnAuth = objUIFunctions.FnGetUnAuthorizedId(strUNQID, MenuId, KeyFields)
      Return strUnAuth
    Catch Ex As Exception
      Throw
    End Try
  End Function

#End Region
End Class
