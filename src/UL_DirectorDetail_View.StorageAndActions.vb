Imports System.Data.SqlClient
Imports System.Web.UI.Page
Imports Microsoft.VisualBasic

Imports TTDataAccess.DB
Imports System.Web.HttpContext
Imports System.Web.HttpResponse
Imports System.Web.SessionState
Imports WELNONOFRW.FRW
Imports WELNONO.OM_CustInfo
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTConstants

Imports WELNONO.DAL_CustInfo


Partial Public Class UL_DirectorDetail_View
    Inherits System.Web.UI.Page

    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            objOMan = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
            objErr = Nothing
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
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            System.Web.HttpContext.Current.Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub ADDADDRESS_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ADDADDRESS.ServerClick
        Try
            HDNHdnAddr.Value = FnChangeAttrib(HDNHdnAddr.Value)
            If ToolTxt.Value = "V" Or ToolTxt.Value = "U" Or ToolTxt.Value = "H" Then
                HDNHdnAddrRd.Value = "Y"
            Else
                HDNHdnAddrRd.Value = ""
            End If
            Dim javascript_add As String = "<script language='javascript'>" & _
                       "var objAdd=new Object(); var argobject=new Object();argobject.strtag=document.getElementById('HDNHdnAddrRd').value; argobject.str=document.getElementById('HDNHdnAddr').value; objAdd=window.showModalDialog('/Includes/UL_Address.aspx',argobject, 'dialogHeight: 270px; dialogWidth: 600px;edge: Sunken;directories=no;center: Yes;help: no;scrollbars=no; " & _
                       "resizable: No; status: no;toolbar=no;menubar=no;location=no; " & _
                       "modal=yes;titlebar=no;');document.getElementById('HDNHdnAddr').value=objAdd.str;document.getElementById('ADDADDRESS').focus();" & _
                       "</script>"
            RegisterStartupScript("Address", javascript_add)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            System.Web.HttpContext.Current.Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'Procedure for Entity Columns Collection
    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(0).Add("evUsrId", "NAME", Nothing, Nothing)

            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(1).Add("evJobRole", "NAME", Nothing, Nothing)

            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(2).Add("evLogDt", "NAME", Nothing, Nothing)

            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(3).Add("evLogTime", "NAME", Nothing, Nothing)

            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(4).Add("evMnuId", "NAME", Nothing, Nothing)

            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(5).Add("evScrId", "NAME", Nothing, Nothing)

            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(6).Add("evOprtnTag", "NAME", Nothing, Nothing)

            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(7).Add("evRecStatus", "NAME", Nothing, Nothing)
            'OPERREC is populated with nothing

            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(8).Add("evTaskName", "NAME", Nothing, Nothing)

            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(9).Add("evBrId", "NAME", Nothing, Nothing)

            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(10).Add("evBrName", "NAME", Nothing, Nothing)

            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(11).Add("evBusnsDt", "NAME", Nothing, Nothing)

            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(12).Add("evBrCyId", "NAME", Nothing, Nothing)

            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(13).Add("evBrDefLangId", "NAME", Nothing, Nothing)

            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(14).Add("evAccessRights", "NAME", Nothing, Nothing)

            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(15).Add("evDateTime", "NAME", Nothing, Nothing)

            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", Nothing, Nothing)

            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", Nothing, Nothing)
            ColnEntVar(17).Add("evGenUniqueID", "NAME", Nothing, Nothing)

            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(18).Add("evOMSplValue", "NAME", Nothing, Nothing)


            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(19).Add("evOMSessionValue", "NAME", Nothing, Nothing)

            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(20).Add("evCmpName", "NAME", Nothing, Nothing)


            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME", Nothing, Nothing)
            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(22).Add("evModifiedBy", "NAME", Nothing, Nothing)
            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(23).Add("evModifiedDate", "NAME", Nothing, Nothing)
        Catch ex As Exception
            Throw

        End Try

    End Sub

    'Procedure which sets the Menu hyperlinks in the up panel
    Private Sub ProcBtnUp()
        Dim DsUpParent As DataSet
        Dim StrLink As String
        Dim StrActLink As String
        Dim strMnuTyp As String
        Dim StrStartupScript As String
        Dim StrEntValTemp As String
        Try
            DsUpParent = New DataSet

            DsUpParent = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, _
                                                   FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If DsUpParent.Tables.Count > 0 Then
                With DsUpParent.Tables(0).Rows(0)
                    StrEntValTemp = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")

                    StrLink = FnChkDBNull(.Item("link").Trim, "String")
                    strMnuTyp = FnChkDBNull(.Item("MnuType").Trim, "String")
                    If strMnuTyp = "M" Then
                        StrActLink = StrLink
                    Else
                        StrActLink = StrLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & _
                                                      "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & _
                                                      "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & _
                                                       "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If

                    HdnPageQryStrVal.Value = StrEntValTemp
                End With

                'Java Script to open the link
                StrStartupScript = "<SCRIPT language='javascript'>FnLinkUp('" & StrActLink & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", StrStartupScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Procedure which sets the Menu hyperlinks in the up panel and when close botton is clicked
    Private Sub ProcBtnClose()
        Dim DsTopMenu As DataSet
        Dim StrLink As String
        Dim StrActLink As String
        Dim strMnuTyp As String
        Dim StrStartupScript As String
        Dim StrEntValTemp As String
        Try
            DsTopMenu = New DataSet
            DsTopMenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, _
                                                        FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If DsTopMenu.Tables.Count > 0 Then
                With DsTopMenu.Tables(0).Rows(0)
                    StrEntValTemp = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")

                    StrLink = FnChkDBNull(.Item("link").Trim, "String")
                    strMnuTyp = FnChkDBNull(.Item("MnuType").Trim, "String")
                    If strMnuTyp = "M" Then
                        StrActLink = StrLink
                    Else
                        StrActLink = StrLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & _
                                                      "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & _
                                                      "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & _
                                                       "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    HdnPageQryStrVal.Value = StrEntValTemp
                End With
                'Java Script to open the link
                StrStartupScript = "<SCRIPT language='javascript'>FnLinkUp('" & StrActLink & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", StrStartupScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub


    Private Sub AsgnEntColintoStorage()
        Dim strScrId As String

        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "EntColl") Is Nothing Then
                Session.Add(strScrId & "EntColl", ColnEntVar)
            Else
                Session(strScrId & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try

    End Sub

    Private Sub GetEntColFrmStorage()
        Dim strScrId As String

        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strScrId & "EntColl") Is Nothing Then
                ColnEntVar = CType(Session(strScrId & "EntColl"), Collection())
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try

    End Sub

    Private Sub AsgnDsfldsintoSession()
        Dim strScrId As String

        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "Dsflds") Is Nothing Then
                Session.Add(strScrId & "Dsflds", dsFlds)
            Else
                Session(strScrId & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try

    End Sub

    Private Sub GetDsfldsFrmSession()
        Dim strScrId As String

        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strScrId & "Dsflds") Is Nothing Then
                dsFlds = CType(Session(strScrId & "Dsflds"), DataSet)
            End If
        Catch
            Throw
        End Try

    End Sub


    '*******************************************************************
    'Procedure to Refresh Session Variables
    '*******************************************************************
    Private Sub ProcRefreshSessions()

        Try

            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If

            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)

        Catch
            Throw
        End Try

    End Sub

    '*******************************************************************
    'Procedure to Set the EntValue to Hidden Fields
    '*******************************************************************
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcDraftAction()
        Dim StrRes As Object

        Try
            StrRes = FnSaveValues()
            'To Display Validation/Exception Error Message
            If StrRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                'Stored the Previous value of Modified Method
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True

                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)
            End If

        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcGetHistoryAction()
        Dim StrRes As Object

        Try
            StrRes = FnGetHistoryValues()
            'To Display Validation/Exception Error Message
            If StrRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)

            Else
                FnRetriveFromDs()
                'Stored the Previous value of Modified Method
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcGetDraftAction()
        Dim StrRes As Object

        Try
            StrRes = FnGetDraftValues()
            'To Display Validation/Exception Error Message
            If StrRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)

            Else
                FnRetriveFromDs()
                'Stored the Previous value of Modified Methods
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcGetUnauthorised()
        Dim StrRes As Object

        Try

            StrRes = FnGetUnauthorised()
            'To Display Validation/Exception Error Message
            If StrRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)

            Else
                FnRetriveFromDs()
                'Stored the Previous value of Modified Methods
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcApprovalAction()
        Dim StrRes As Object

        Try
            StrRes = FnSaveValues()
            'To Display Validation/Exception Error Message
            If StrRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                'Stored the Previous value of Modified Method
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True

                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)
            End If

        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcRejectAction()
        Dim StrRes As Object

        Try
            StrRes = FnSaveValues()
            'To Display Validation/Exception Error Message
            If StrRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                'Stored the Previous value of Modified Method
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True

                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)
            End If

        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcConfirmAction()
        Dim StrRes As Object

        Try
            StrRes = FnSaveValues()
            'To Display Validation/Exception Error Message
            If StrRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                'Stored the Previous value of Modified Method
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True

                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)
            End If

        Catch
            Throw
        End Try

    End Sub

End Class
