Imports OM_CustInfo.Om
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTUtility
Imports WELNONOFRW.FRW.TTComponents
Imports DAL_CustInfo.Dal
Imports WELNONO.Utill


Partial Public Class UL_DirectorDetail_Add
    Inherits System.Web.UI.Page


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
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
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

            Dim script As String = "<script language='javascript'>var objAdd=new Object(); var argobject=new Object();argobject.strtag=document.getElementById('HDNHdnAddrRd').value; argobject.str=document.getElementById('HDNHdnAddr').value; objAdd=window.showModalDialog('/Includes/UL_Address.aspx',argobject, 'dialogHeight: 270px; dialogWidth: 600px;edge: Sunken;directories=no;center: Yes;help: no;scrollbars=no; resizable: No; status: no;toolbar=no;menubar=no;location=no; modal=yes;titlebar=no;');document.getElementById('HDNHdnAddr').value=objAdd.str;document.getElementById('ADDADDRESS').focus();</script>"
            RegisterStartupScript("Address", script)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex) ' Get error message from resource files by calling the function TTException.geterrmsg()
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub TXTDirectorID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTDirectorID.TextChanged

        Try
            TXTDirectorID.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            Dim Evt As Object
            Evt = FnUIEventRtnFuncs("TXTDirectorID", "TextChanged")
            If Evt <> "-1" Then
                ViewState("IsFromEvent") = "True#TXTDirectorID"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            Dim StrMsgFromOM As String
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrMsgFromOM = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("TXTDirectorID", StrMsgFromOM)
            End If
            SetFocus("TXTDirectorID")
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub TXTDirCustID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTDirCustID.TextChanged
        Try
            TXTDirCustID.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            Dim Evt As Object
            Evt = FnUIEventRtnFuncs("TXTDirCustID", "TextChanged")
            If Evt <> "-1" Then
                ViewState("IsFromEvent") = "True#TXTDirCustID"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            Dim StrMsgFromOM As String
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrMsgFromOM = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("TXTDirCustID", StrMsgFromOM)
            End If
            SetFocus("TXTDirCustID")
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub procInitEntVar() 'EnterpriseVariables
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
    Private Sub ProcBtnUp()
        Try
            Dim DSmenu As DataSet = New Data.DataSet
            Dim TempDrow As Data.DataRow
            Dim detlink, menutype, UrlString, l_strScript, tempval As String
            DSmenu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString(), _
                                                    FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                    Session("evUsrId"), _
                                                    Session("evJobRole"))
            If DSmenu.Tables.Count > 0 Then
                TempDrow = DSmenu.Tables(0).Rows(0)
                tempval = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(TempDrow("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(TempDrow("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(TempDrow("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(TempDrow("AccessRights").Trim, "String")
                detlink = FnChkDBNull(TempDrow("link").Trim, "String")
                menutype = FnChkDBNull(TempDrow("MnuType").Trim, "String")
                If menutype = "M" Then
                    UrlString = detlink
                Else
                    UrlString = detlink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "" + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = tempval
                TempDrow = Nothing
                l_strScript = "<SCRIPT language='javascript'>FnLinkUp('" & UrlString & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", l_strScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcBtnClose()
        Try
            Dim DSmenu As DataSet = New Data.DataSet
            Dim TempDrow As Data.DataRow
            Dim detlink, menutype, UrlString, l_strScript, tempval As String
            DSmenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString(), _
                                                    FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                    Session("evUsrId"), _
                                                    Session("evJobRole"))
            If DSmenu.Tables.Count > 0 Then
                TempDrow = DSmenu.Tables(0).Rows(0)
                tempval = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(TempDrow("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(TempDrow("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(TempDrow("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(TempDrow("AccessRights").Trim, "String")
                detlink = FnChkDBNull(TempDrow("link").Trim, "String")
                menutype = FnChkDBNull(TempDrow("MnuType").Trim, "String")
                If menutype = "M" Then
                    UrlString = detlink
                Else
                    UrlString = detlink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "" + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = tempval
                TempDrow = Nothing
                l_strScript = "<SCRIPT language='javascript'>FnLinkUp('" & UrlString & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", l_strScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub AsgnEntColintoStorage()
        Try
            Dim ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(ScrId + "EntColl") Is Nothing Then
                Session.Add(ScrId + "EntColl", ColnEntVar)
            Else
                Session(ScrId + "EntColl") = ColnEntVar
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub GetEntColFrmStorage()
        Try
            Dim ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(ScrId + "EntColl") IsNot Nothing Then
                ColnEntVar = Session(ScrId + "EntColl")
            Else
                procInitEntVar()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(ScrId + "Dsflds") Is Nothing Then
                Session.Add(ScrId + "Dsflds", dsFlds)
            Else
                Session(ScrId + "Dsflds") = dsFlds
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub GetDsfldsFrmSession()
        Try
            Dim ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(ScrId + "Dsflds") IsNot Nothing Then
                dsFlds = Session(ScrId + "Dsflds")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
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
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcDraftAction()
        Try
            Dim errmsg As Object
            errmsg = FnSaveValues()
            If errmsg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcGetHistoryAction()
        Try
            Dim errmsg As Object
            errmsg = FnGetHistoryValues()
            If errmsg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub


End Class
