Imports System.Web.UI.WebControls
Imports System.Web.UI

Imports WELNONOFRW
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONO.SAM
Imports WELNONO.OM_CustInfo
Imports WELNONO.DAL_WELNONO
Imports WELNONO.OM_CustInfo.DAL_CustInfo

Partial Public Class UL_ShareOpening_Add
    Inherits System.Web.UI.Page

#Region " Web Form Page "
#Region " MyDelcarations "

#End Region 'End of MyDelcarations

#Region "Page Events"

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnProcess As Boolean = False
            Dim pstrBtnAction As String = HdnErrMsgvalue.Value
            Dim blnIsOverride As Boolean = pstrBtnAction = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions"))
            If blnIsOverride = True Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim(), True) '15288
                HdnErrMsgvalue.Value = ""
                Exit Sub
            End If

            'when user clicks on yes button of confirm message from postback,
            'then procbtnup() code moved from toolbar postback to function fngettoolit()
            'that's why initialising value to session here
            If ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp() '14236
                If IsChildPage = True Then Session("BtnTriggered") = "BtnUp"
                ViewState("IsFromPostBack") = "False"
                Dim StrScrId As String
                StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                Session(StrScrId + "EntColl") = Nothing
                Session(StrScrId + "Dsflds") = Nothing
                Exit Sub
            End If

            If Not IsNothing(ViewState("IsFromEvent")) Then
                Dim strValue() As String = ViewState("IsFromEvent").Split("#")
                Select Case strValue.Length
                    Case 0
                        ViewState("IsFromEvent") = "False"
                    Case 1
                        ViewState("IsFromEvent") = strValue(0)
                    Case 2
                        ViewState("IsFromEvent") = strValue(0)
                        SetFocus(strValue(1))
                End Select
            End If

            If ViewState("IsFromEvent") <> "True" Then
                If ToolTxt.Value = "C" Then
                    If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                        If pstrBtnAction = "N" Then
                            blnProcess = True
                        ElseIf blnHasChildPage Then
                            'In case of Add and Modify window if user clicks on No button in confirm message
                            'for no changes, then instead of canceling click of toolbaraction
                            'we should redirect the control to corresponding view page
                            ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                            ViewState("PreTBAction") = "M"
                        End If
                    End If
                End If
                FnRetriveFromDs()
                If blnProcess Then
                    ViewState("PreTBAction") = "Z"
                    ProcCancelAction()
                ElseIf StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                    ViewState("PreTBAction") = "Z"
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    FnToolbarActions(ViewState("PreTBAction"), True)
                End If
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                ToolTxt.Value = ViewState("PreTBAction")
                FnRecModifyStatus(True)
                FnChangeToPreTBAction()
            Else
                ViewState("IsFromEvent") = "False"
            End If

        Catch exp As Exception
            ExceptionManager.Publish(exp)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ActionTag = Nothing
            objErr = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing

            StrSeperator = Nothing
            strlang = Nothing
            dsXML = Nothing
            StrErrMsg = Nothing
            blnAllowOverride = Nothing
            StrRtnErrMsg = Nothing
            StrXmlCaption = Nothing
            StrDetXmlSchema = Nothing
            dsFlds = Nothing
            objAudTrl = Nothing
            objSecurity = Nothing

            ObjWELNONO = Nothing
            objXmlMsg = Nothing
            ObjOmMgr = Nothing
            ColnEntVar = Nothing
            objOMan = Nothing
            IsChildPage = Nothing
            blnHasChildPage = Nothing

            StrOpenPageName = Nothing
            StrAddPageName = Nothing

        Catch exp As Exception
            ExceptionManager.Publish(exp)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub IMGImage_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles IMGImage.ServerClick
        Try
            Session("Img_Purpose") = "A"
            Session("Img_BrID") = TXTBrID.Text
            Session("Img_PrdID") = HDNPrdID.Value
            Session("Img_AcctID") = TXTAcctID.Text
            Session("Img_CusID") = HDNCusID.Value

            Dim StrScript As String = "<script language='javascript'>var objAdd=new Object();" & _
            "objAdd=window.open(""/Includes/UL_ImageDetl_Add.aspx"",'Image','height=450," & _
            "fullscreen=no,width=550,status=yes,toolbar=no,menubar=no,left=50,top=25,resizable=no,location=no');</script>"
            RegisterStartupScript("Image", StrScript)

        Catch exp As Exception
            ExceptionManager.Publish(exp)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub TXTAcctID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTAcctID.TextChanged
        Dim rtnval As Object

        Try
            TXTAcctID.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            rtnval = FnUIEventRtnFuncs("TXTAcctID", "TextChanged")
            If Not (rtnval = "-1") Then
                ViewState("IsFromEvent") = "True#TXTAcctID"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                Dim StrScript As String
                StrScript = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("TXTAcctID", StrScript)
            End If

            Dim StrApprop As String = "<SCRIPT language='javascript'>function OnLoad(){FnAppropriate('','TTBCusShrOpening');} OnLoad()</SCRIPT>"
            RegisterStartupScript("Approp", StrApprop)

            TTBCusShrOpening.GetAcctID = TXTAcctID.Text.ToString()

            If TTBCusShrOpening.ShowPending = "Y" Then
                Dim StrPending As String = "<SCRIPT language='javascript'>function OnLoad(){FnShowPendingDet('TTBCusShrOpening');}" & _
                                           " OnLoad()</SCRIPT>"
                RegisterStartupScript("Pending", StrPending)
            End If

            SetFocus("TXTAcctID")

        Catch exp As Exception
            ExceptionManager.Publish(exp)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region 'End of Page Events

#Region "Page Methods"

    Private Sub procInitEntVar() 'Enterprise Variables from Session
        Try
            ReDim ColnEntVar(24)
            ColnEntVar(0) = New Collection()
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", , )
            ColnEntVar(0).Add("evUsrId", "NAME", , )

            ColnEntVar(1) = New Collection()
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", , )
            ColnEntVar(1).Add("evJobRole", "NAME", , )

            ColnEntVar(2) = New Collection()
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", , )
            ColnEntVar(2).Add("evLogDt", "NAME", , )

            ColnEntVar(3) = New Collection()
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", , )
            ColnEntVar(3).Add("evLogTime", "NAME", , )

            ColnEntVar(4) = New Collection()
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT", , )
            ColnEntVar(4).Add("evMnuId", "NAME", , )

            ColnEntVar(5) = New Collection()
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT", , )
            ColnEntVar(5).Add("evScrId", "NAME", , )

            ColnEntVar(6) = New Collection()
            ColnEntVar(6).Add("Z", "INNERTEXT", , )
            ColnEntVar(6).Add("evOprtnTag", "NAME", , )

            ColnEntVar(7) = New Collection()
            ColnEntVar(7).Add("", "INNERTEXT", , )
            ColnEntVar(7).Add("evRecStatus", "NAME", , )

            ColnEntVar(8) = New Collection()
            ColnEntVar(8).Add("", "INNERTEXT", , )
            ColnEntVar(8).Add("evTaskName", "NAME", , )

            ColnEntVar(9) = New Collection()
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", , )
            ColnEntVar(9).Add("evBrId", "NAME", , )

            ColnEntVar(10) = New Collection()
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", , )
            ColnEntVar(10).Add("evBrName", "NAME", , )

            ColnEntVar(11) = New Collection()
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", , )
            ColnEntVar(11).Add("evBusnsDt", "NAME", , )

            ColnEntVar(12) = New Collection()
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", , )
            ColnEntVar(12).Add("evBrCyId", "NAME", , )

            ColnEntVar(13) = New Collection()
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", , )
            ColnEntVar(13).Add("evBrDefLangId", "NAME", , )

            ColnEntVar(14) = New Collection()
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT", , )
            ColnEntVar(14).Add("evAccessRights", "NAME", , )

            ColnEntVar(15) = New Collection()
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", , )
            ColnEntVar(15).Add("evDateTime", "NAME", , )

            ColnEntVar(16) = New Collection()
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", , )
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", , )

            ColnEntVar(17) = New Collection()
            ColnEntVar(17).Add(Session.SessionID(), "INNERTEXT", , )
            ColnEntVar(17).Add("evGenUniqueID", "NAME", , )

            ColnEntVar(18) = New Collection()
            ColnEntVar(18).Add("", "INNERTEXT", , )
            ColnEntVar(18).Add("evOMSplValue", "NAME", , )

            ColnEntVar(19) = New Collection()
            ColnEntVar(19).Add("", "INNERTEXT", , )
            ColnEntVar(19).Add("evOMSessionValue", "NAME", , )

            ColnEntVar(20) = New Collection()
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", , )
            ColnEntVar(20).Add("evCmpName", "NAME", , )

            ColnEntVar(21) = New Collection()
            ColnEntVar(21).Add("", "INNERTEXT", , )
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME", , )

            ColnEntVar(22) = New Collection()
            ColnEntVar(22).Add("", "INNERTEXT", , )
            ColnEntVar(22).Add("evModifiedBy", "NAME", , )

            ColnEntVar(23) = New Collection()
            ColnEntVar(23).Add("", "INNERTEXT", , )
            ColnEntVar(23).Add("evModifiedDate", "NAME", , )

            ColnEntVar(24) = New Collection()
            ColnEntVar(24).Add(CStr(Session.Timeout * 60 * 1000), "INNERTEXT", , )
            ColnEntVar(24).Add("evSessionExp", "NAME", , )
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcBtnUp()
        Try
            Dim dsMnu As New DataSet
            With ObjOmMgr
                If Session("ParentPgAction") <> "" Then
                    dsMnu = .FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) _
                                        + Session("evUsrId") + Date.Now.TimeOfDay.ToString(), _
                                       "CM20", Session("evUsrId"), _
                                       Session("evJobRole"))
                Else
                    dsMnu = .FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) _
                                       + Session("evUsrId") + Date.Now.TimeOfDay.ToString(), _
                                       FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                       Session("evUsrId"), _
                                       Session("evJobRole"))
                End If
            End With

            If dsMnu.Tables.Count > 0 Then
                Dim drMnu As DataRow = dsMnu.Tables(0).Rows(0)
                Dim TmpString As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drMnu.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drMnu.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drMnu.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drMnu.Item("AccessRights").Trim, "String")

                Dim strLinkValue As String = FnChkDBNull(drMnu.Item("link").Trim, "String")
                Dim strMnuType As String = FnChkDBNull(drMnu.Item("MnuType").Trim, "String")
                Dim StrActLink As String
                If strMnuType = "M" Then
                    StrActLink = strLinkValue
                Else
                    StrActLink = strLinkValue + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" _
                                  + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" _
                                  + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" _
                                  + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If

                HdnPageQryStrVal.Value = TmpString
                drMnu = Nothing

                Dim strScript As String = "<SCRIPT language='javascript'>FnLinkUp('" + StrActLink + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strScript)
            End If
        Catch exp As Exception
            Throw
        End Try
    End Sub

#End Region 'End of Page Methods
#End Region 'End of Web Form Page

#Region "NewCode"

#End Region
End Class 'End of Class
