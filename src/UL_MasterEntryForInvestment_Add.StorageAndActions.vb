Imports System
Imports System.data
Imports System.math
Imports System.text
Imports System.Xml
Imports System.Xml.Xpath
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.UI.htmlcontrols
Imports System.Web
Imports System.Web.HttpServerUtility

Imports TTDataAccess
Imports TTDateWeb
Imports TTtext
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports OM_CustInfo.OM_CustInfo
Imports WELNONO.WELNONO

Partial Public Class UL_MasterEntryForInvestment_Add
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
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub ADDAddress_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ADDAddress.ServerClick
        Try
            HDNHdnAddress.Value = FnChangeAttrib(HDNHdnAddress.Value)
            If ToolTxt.Value = "V" Or ToolTxt.Value = "U" Or ToolTxt.Value = "H" Then
                HDNHdnAddressRead.Value = "Y"
            Else
                HDNHdnAddressRead.Value = ""
            End If
            Dim strScript As String
            strScript = "<script language='javascript'>" & _
                    "var objAdd=new Object(); var argobject=new Object();" & _
                    "argobject.strtag=document.getElementById('HDNHdnAddressRead').value; argobject.str=document.getElementById('HDNHdnAddress').value; objAdd=window.showModalDialog('/Includes/UL_Address.aspx',argobject, 'dialogHeight: 270px; dialogWidth: 600px;edge: Sunken;directories=no;center: Yes;help: no;scrollbars=no; resizable: No; status: no;toolbar=no;menubar=no;location=no; modal=yes;titlebar=no;');" & _
                    "document.getElementById('HDNHdnAddress').value=objAdd.str;document.getElementById('ADDAddress').focus();" & _
                    "</script>"
            RegisterStartupScript("Address", strScript)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BTNInterestParameters_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNInterestParameters.ServerClick
        Try
            Dim EventsRtn As Object
            Dim str As String
            BTNInterestParameters.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            EventsRtn = FnUIEventRtnFuncs("BTNInterestParameters", "ServerClick")
            If EventsRtn <> "-1" Then
                Me.ViewState.Item("IsFromEvent") = "True#BTNInterestParameters"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
            Else
                FnRetriveFromDs()
                HDNintparameters.Value = FnChangeAttribute(HDNintparameters.Value)
                FnAssgnSessValFrmOM()
                If FnRtnColValue("evOMSplValue") <> "" Then
                    str = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("BTNInterestParameters", str)
                End If
                SetFocus("BTNInterestParameters")
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)

            colnEntVar(0) = New Collection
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


            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT", , )
            ColnEntVar(8).Add("evTaskName", "NAME", , )


            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", , )
            ColnEntVar(9).Add("evBrId", "NAME", , )


            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", , )
            ColnEntVar(10).Add("evBrName", "NAME", , )


            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", , )
            ColnEntVar(11).Add("evBusnsDt", "NAME", , )


            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", , )
            ColnEntVar(12).Add("evBrCyId", "NAME", , )


            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", , )
            ColnEntVar(13).Add("evBrDefLangId", "NAME", , )


            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT", , )
            ColnEntVar(14).Add("evAccessRights", "NAME", , )


            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", , )
            ColnEntVar(15).Add("evDateTime", "NAME", , )


            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", , )
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", , )


            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", , )
            ColnEntVar(17).Add("evGenUniqueID", "NAME", , )

            '''Below values needs to be set dynamically
            ''' This is to assign a special value
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT", , )
            ColnEntVar(18).Add("evOMSplValue", "NAME", , )

            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT", , )
            ColnEntVar(19).Add("evOMSessionValue", "NAME", , )
            '"   Company Name    " of the Financial Institution should be displayed in the Header Frame when it is true
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", , )
            ColnEntVar(20).Add("evCmpName", "NAME", , )

            ' `'Below value is to set when a particular record is modified 
            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT", , )
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME", , )

            ' `'Below value is to set who modified the record
            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT", , )
            ColnEntVar(22).Add("evModifiedBy", "NAME", , )

            ' `'Below value is to set the date when record is modified 
            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT", , )
            ColnEntVar(23).Add("evModifiedDate", "NAME", , )
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcBtnUp()
        Dim mdsCat As New DataSet
        Dim s As String
        Dim UpLink As String
        Dim mScript As String
        Dim StrPrevHdnVal As String
        Try
            mdsCat = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If mdsCat.Tables.Count > 0 Then
                Dim mdrCat As DataRow = mdsCat.Tables(0).Rows(0)
                StrPrevHdnVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(mdrCat.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + (FnChkDBNull(mdrCat.Item("ScrId").Trim, "String") + "|")
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + (FnChkDBNull(mdrCat.Item("MenuPath").Trim, "String") + "|")
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnChkDBNull(mdrCat.Item("AccessRights").Trim, "String")
                s = FnChkDBNull(mdrCat.Item("link").Trim, "String")
                Dim MenuTyp As String
                MenuTyp = FnChkDBNull(mdrCat.Item("MnuType").Trim, "String")
                If MenuTyp = "M" Then
                    UpLink = s
                Else
                    UpLink = s + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = StrPrevHdnVal
                mdrCat = Nothing
                mScript = "<SCRIPT language='javascript'>" & "FnLinkUp('" & UpLink & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", mScript)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcBtnClose()
        Dim mdsCat As New DataSet
        Dim s As String
        Dim CloseLink As String
        Dim mScript As String
        Dim StrPrevHdnVal As String
        Try
            mdsCat = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If mdsCat.Tables.Count > 0 Then
                Dim mdrCat As DataRow = mdsCat.Tables(0).Rows(0)
                StrPrevHdnVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(mdrCat.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + (FnChkDBNull(mdrCat.Item("ScrId").Trim, "String") + "|")
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + (FnChkDBNull(mdrCat.Item("MenuPath").Trim, "String") + "|")
                HdnPageQryStrVal.Value = HdnPageQryStrVal.Value + FnChkDBNull(mdrCat.Item("AccessRights").Trim, "String")
                s = FnChkDBNull(mdrCat.Item("link").Trim, "String")
                Dim MenuTyp As String
                MenuTyp = FnChkDBNull(mdrCat.Item("MnuType").Trim, "String")
                If MenuTyp = "M" Then
                    CloseLink = s
                Else
                    CloseLink = s + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = StrPrevHdnVal
                mdrCat = Nothing
                mScript = "<SCRIPT language='javascript'>" & "FnLinkUp('" & CloseLink & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", mScript)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strStrgKey As String
            strStrgKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strStrgKey + "EntColl") Is Nothing Then
                Session.Add(strStrgKey + "EntColl", ColnEntVar)
            Else
                Session(strStrgKey + "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub GetEntColFrmStorage()
        Try
            Dim strStrgKey As String
            strStrgKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strStrgKey + "EntColl") Is Nothing Then
                ColnEntVar = CType(Session(strStrgKey + "EntColl"), Collection())
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strStrgKey As String
            strStrgKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strStrgKey + "Dsflds") Is Nothing Then
                Session.Add(strStrgKey + "Dsflds", dsFlds)

            Else
                Session(strStrgKey + "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub GetDsfldsFrmSession()
        Try
            Dim strStrgKey As String
            strStrgKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strStrgKey + "Dsflds") Is Nothing Then
                dsFlds = Session(strStrgKey + "Dsflds")
            End If
        Catch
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
            StrScrType = Request.QueryString("SCRTYP")
        Catch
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
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcDraftAction()
        Dim EvRes As Object
        Try
            EvRes = FnSaveValues() 'Save all fields in User name space into XMl
            If EvRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                Me.ViewState.Item("ClrKeyFlds") = True
                Me.ViewState.Item("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1" 'Asssigning the tool tip value -1 after saving so that when "F" tool tip is clicked next time message page appears. Tool tip text shud be non numeric.
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcGetHistoryAction()
        Dim RtnVal As Object
        Try
            RtnVal = FnGetHistoryValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                Me.ViewState.Item("ClrKeyFlds") = False
                Me.ViewState.Item("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcGetDraftAction()
        Dim EvRes As Object
        Try
            EvRes = FnGetDraftValues()
            If EvRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                Me.ViewState.Item("ClrKeyFlds") = False
                Me.ViewState.Item("ClrNonKeyFlds") = False

                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetUnauthorised()
        Dim EvRes As Object
        Try
            EvRes = FnGetUnauthorised()
            If EvRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                Me.ViewState.Item("ClrKeyFlds") = False
                Me.ViewState.Item("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub
End Class
