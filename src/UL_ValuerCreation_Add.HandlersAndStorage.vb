#Region "Namespaces"
Imports WELNONOFRW.FRW
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Microsoft.VisualBasic

#End Region

Partial Public Class UL_ValuerCreation_Add
    Inherits System.Web.UI.Page
#Region "Declarations"


#End Region

#Region "Handle Button Actions"
    Private Sub btnGHUHidden_ServerClick(sender As System.Object, e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If

        Catch Ex As Exception
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnParent_ServerClick(sender As System.Object, e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch Ex As Exception
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(sender As System.Object, e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch Ex As Exception
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(sender As System.Object, e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch Ex As Exception
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHdnErrMsg_ServerClick(sender As System.Object, e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnIsErrOverride As Boolean = False
            Dim StrHdnErrVal As String = HdnErrMsgvalue.Value                                       'value of the hidden error message field
            Dim StrScrId As String                                                                   'string variable for Screen Id
            If StrHdnErrVal = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState.Item("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            Else

                If ViewState.Item("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage = True Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    ViewState.Item("IsFromPostBack") = "False"
                    StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(StrScrId + "EntColl") = Nothing
                    Session(StrScrId + "Dsflds") = Nothing
                    Exit Sub
                End If
                If Not IsNothing(ViewState.Item("IsFromEvent")) Then
                    Dim IsFrmEventarr() As String
                    IsFrmEventarr = ViewState.Item("IsFromEvent").Split("#")
                    Select Case IsFrmEventarr.Length
                        Case 0
                            ViewState.Item("IsFromEvent") = "False"
                        Case 1
                            ViewState.Item("IsFromEvent") = IsFrmEventarr(0)
                        Case 2
                            ViewState.Item("IsFromEvent") = IsFrmEventarr(0)
                            SetFocus(IsFrmEventarr(1))
                    End Select
                End If



                If ViewState.Item("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If StrHdnErrVal = "N" Then
                                blnIsErrOverride = True
                            Else
                                If blnHasChildPage = True Then
                                    ViewState.Item("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                    ViewState.Item("PreTBAction") = "M"
                                End If
                            End If
                        End If
                    End If
                    FnRetriveFromDs()
                    If blnIsErrOverride = True Then
                        ViewState.Item("PreTBAction") = "Z"
                        ProcCancelAction()

                    Else
                        If StrScrType = "V" And ViewState.Item("PreTBAction") = "V" Then
                            ViewState.Item("PreTBAction") = "Z"
                            FnChangeColValues("evOprtnTag", ViewState.Item("PreTBAction"), False)
                            FnToolbarActions(ViewState.Item("PreTBAction"), True)
                        End If
                    End If
                    FnChangeColValues("evOprtnTag", ViewState.Item("PreTBAction"), False)
                    ToolTxt.Value = ViewState.Item("PreTBAction")


                    FnRecModifyStatus(True)

                    FnChangeToPreTBAction()
                Else
                    ViewState.Item("IsFromEvent") = "False"
                End If
            End If
        Catch Ex As Exception
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

    Private Sub Page_Unload(sender As Object, e As System.EventArgs) Handles Me.Unload
        Try
            ActionTag = Nothing
            objErr = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing                                                 'Destroying object 
            StrSeperator = Nothing                                                   'Destroying object 
            strlang = Nothing
            dsXML = Nothing                                                          'Destroying object 
            StrErrMsg = Nothing                                                      'Destroying object 
            blnAllowOverride = Nothing                                               'Destroying object 
            StrRtnErrMsg = Nothing                                                   'Destroying object 
            StrXmlCaption = Nothing
            StrDetXmlSchema = Nothing
            dsFlds = Nothing
            objAudTrl = Nothing
            objSecurity = Nothing
            ObjWELNONO = Nothing
            objXmlMsg = Nothing
            ObjOmMgr = Nothing
            ColnEntVar = Nothing
            objOMan = Nothing                                                 'Destroying Object
            IsChildPage = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch Ex As Exception
            TTErrorHandler.ExceptionManager.Publish(Ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, Ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#Region "Proc to Persist Entvar Collection"
    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", , )
            ColnEntVar(0).Add("evUsrId", "NAME", , )

            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", , )
            ColnEntVar(1).Add("evJobRole", "NAME", , )

            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", , )
            ColnEntVar(2).Add("evLogDt", "NAME", , )

            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", , )
            ColnEntVar(3).Add("evLogTime", "NAME", , )

            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT", , )
            ColnEntVar(4).Add("evMnuId", "NAME", , )

            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT", , )
            ColnEntVar(5).Add("evScrId", "NAME", , )

            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT", , )
            ColnEntVar(6).Add("evOprtnTag", "NAME", , )

            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT", , )
            ColnEntVar(7).Add("evRecStatus", "NAME", , )

            'add new variable to collection for finding controls in childpage
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT", , )
            ColnEntVar(8).Add("evTaskName", "NAME", , )


            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", , )
            ColnEntVar(9).Add("evBrId", "NAME", , )
            'Branch Name
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", , )
            ColnEntVar(10).Add("evBrName", "NAME", , )
            'Branch Defaul Date
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", , )
            ColnEntVar(11).Add("evBusnsDt", "NAME", , )

            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", , )
            ColnEntVar(12).Add("evBrCyId", "NAME", , )

            'string for branchdeflangid
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", , )
            ColnEntVar(13).Add("evBrDefLangId", "NAME", , )

            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT", , )
            ColnEntVar(14).Add("evAccessRights", "NAME", , )
            'StrDateTime1 --> For displaying date in header of the MenuParnt Page
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", , )
            ColnEntVar(15).Add("evDateTime", "NAME", , )

            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", , )
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", , )

            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", , )
            ColnEntVar(17).Add("evGenUniqueID", "NAME", , )

            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT", , )
            ColnEntVar(18).Add("evOMSplValue", "NAME", , )

            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT", , )
            ColnEntVar(19).Add("evOMSessionValue", "NAME", , )

            'string for CompanyName
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", , )
            ColnEntVar(20).Add("evCmpName", "NAME", , )

            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT", , )
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME", , )

            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT", , )
            ColnEntVar(22).Add("evModifiedBy", "NAME", , )

            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT", , )
            ColnEntVar(23).Add("evModifiedDate", "NAME", , )

        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "FUNCTIONS TO REPLACE MENU POINTING HERE BUTTONS"

    Private Sub ProcBtnUp()
        Dim DSMenuParent As New DataSet
        Dim DRParent As DataRow
        Dim StrLinkUrl As String
        Dim StrPageUrl As String
        Dim StrMnuType As String
        Dim StrScript As String
        Dim StrTemp As String
        Try

            DSMenuParent = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If DSMenuParent.Tables.Count > 0 Then
                DRParent = DSMenuParent.Tables(0).Rows(0)
                StrTemp = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(DRParent("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRParent("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRParent("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRParent("AccessRights").Trim, "String")

                StrPageUrl = FnChkDBNull(DRParent("link").Trim, "String")
                StrMnuType = FnChkDBNull(DRParent("MnuType").Trim, "String")
                If StrMnuType = "M" Then StrLinkUrl = StrPageUrl _
                Else StrLinkUrl = StrPageUrl & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) _
                & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                HdnPageQryStrVal.Value = StrTemp
                DRParent = Nothing
                StrScript = "<SCRIPT language='javascript'>FnLinkUp('" & StrLinkUrl & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", StrScript)
            End If


        Catch                                                                                'Error Handling
            Throw
        End Try
    End Sub

    Private Sub ProcBtnClose()
        Dim DSMenuParent As New DataSet
        Dim DRParent As DataRow
        Dim StrLinkUrl As String
        Dim StrPageUrl As String
        Dim StrMnuType As String
        Dim StrScript As String
        Dim StrTemp As String
        Try

            DSMenuParent = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If DSMenuParent.Tables.Count > 0 Then
                DRParent = DSMenuParent.Tables(0).Rows(0)
                StrTemp = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(DRParent("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRParent("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRParent("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRParent("AccessRights").Trim, "String")

                StrPageUrl = FnChkDBNull(DRParent("link").Trim, "String")
                StrMnuType = FnChkDBNull(DRParent("MnuType").Trim, "String")
                If StrMnuType = "M" Then StrLinkUrl = StrPageUrl _
                Else StrLinkUrl = StrPageUrl & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) _
                & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                HdnPageQryStrVal.Value = StrTemp
                DRParent = Nothing
                StrScript = "<SCRIPT language='javascript'>FnLinkUp('" & StrLinkUrl & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", StrScript)
            End If


        Catch                                                                                'Error Handling
            Throw
        End Try
    End Sub

#End Region

#Region "Store / Retrieve Entvar Collection in View State"
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strStorName As String
            strStorName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If (Session(strStorName + "EntColl") Is Nothing) Then
                Session.Add(strStorName + "EntColl", ColnEntVar)
            Else
                Session.Item(strStorName + "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub GetEntColFrmStorage()
        Try
            Dim strStorName As String
            strStorName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(strStorName + "EntColl") Is Nothing) Then
                ColnEntVar = CType(Session.Item(strStorName + "EntColl"), Global.Microsoft.VisualBasic.Collection())
            Else
                Call procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region


End Class
