Option Explicit On
#Region "DLL IMPORTS"
Imports WELNONO.OM_CustInfo
Imports System
Imports System.Data
Imports System.Drawing
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW
Imports WELNONOFRW.FRW.TTSession
Imports WELNONOFRW.FRW.TTDb.DALGeneral
Imports WELNONOFRW.FRW.TTDb.DALDateValidations
Imports WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
Imports WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
Imports System.Drawing.Color
Imports System.Web.UI.Page
Imports System.Web.HttpRequest
Imports WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
Imports System.Web.HttpContext
Imports System.Web.HttpServerUtility
Imports WELNONOFRW.FRW.TTDeveloper.StrManip
Imports System.Web.UI.WebControls.DropDownList
Imports System.Web.UI.HtmlControls.HtmlInputText
Imports Microsoft.VisualBasic
#End Region
Partial Public Class UL_CustomerMaster_Add
    Inherits System.Web.UI.Page

#Region "Global Variables defines in Templates.ascx"
#End Region

#Region "Close"
    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch oexp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(oexp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, oexp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Get"
    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick

        Try
            FnGetIt()
        Catch exp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(exp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Validate Trigger"
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim blnCancel As Boolean = False
            Dim StrMsgReturned As String
            Dim strOvrRdVlFrmCntrl As String
            strOvrRdVlFrmCntrl = HdnErrMsgvalue.Value
            If strOvrRdVlFrmCntrl = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                '''' RESET THE OPRTN TAG
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)

                ''Trigering the toolbar actions
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            Else
                If ViewState("IsFromPostBack") = "True" Then
                    Call ProcBtnUp()
                    If IsChildPage Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    ViewState("IsFromPostBack") = "False"
                    Dim strPgNm As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(strPgNm & "EntColl") = Nothing
                    Session(strPgNm & "Dsflds") = Nothing
                    Exit Sub
                Else
                    If Not IsNothing(ViewState("IsFromEvent")) Then
                        Dim setFocusVar As String() = ViewState("IsFromEvent").Split("#")
                        Select Case setFocusVar.Length
                            Case 0
                                ViewState("IsFromEvent") = "False"
                            Case 1
                                ViewState("IsFromEvent") = setFocusVar(0)
                            Case 2
                                ViewState("IsFromEvent") = setFocusVar(0)
                                SetFocus(setFocusVar(1))
                        End Select
                    End If
                    If ViewState("IsFromEvent") <> "True" Then
                        If ToolTxt.Value = "C" Then
                            If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                                If strOvrRdVlFrmCntrl = "N" Then
                                    blnCancel = True
                                ElseIf blnHasChildPage Then
                                    ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                    ViewState("PreTBAction") = "M"
                                End If
                            End If
                        End If
                        FnRetriveFromDs()
                        If blnCancel Then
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
                End If
            End If
        Catch oexp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(oexp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, oexp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Close"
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
        Catch oexp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(oexp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, oexp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Address Screen"
    Private Sub ADDAddress_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ADDAddress.ServerClick
        Try
            HDNAddressHdn.Value = FnChangeAttrib(HDNAddressHdn.Value)
            If ToolTxt.Value = "V" Or ToolTxt.Value = "U" Or ToolTxt.Value = "H" Then
                HDNAddressRdOnly.Value = "Y"
            Else
                HDNAddressRdOnly.Value = ""
            End If
            Dim StrScript As String
            StrScript = "<script language='javascript'>var objAdd=new Object(); var argobject=new Object();argobject.strtag=document.getElementById('HDNAddressRdOnly').value; argobject.str=document.getElementById('HDNAddressHdn').value; objAdd=window.showModalDialog('/Includes/UL_Address.aspx',argobject, 'dialogHeight: 270px; dialogWidth: 600px;edge: Sunken;directories=no;center: Yes;help: no;scrollbars=no; resizable: No; status: no;toolbar=no;menubar=no;location=no; modal=yes;titlebar=no;');document.getElementById('HDNAddressHdn').value=objAdd.str;document.getElementById('ADDAddress').focus();</script>"
            RegisterStartupScript("Address", StrScript)
        Catch oexp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(oexp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, oexp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Image Screen"
    Private Sub IMGImage_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles IMGImage.ServerClick
        Try
            Session("Purpose") = "CUS"
            Session("ID") = TXTBrId.Text & "|" & TXTCusID.Text
            Dim scriptstr As String
            scriptstr = "<script language='javascript'>var objAdd=new Object();objAdd=window.open(""/Includes/UL_Image.aspx"",'Image','height=300,fullscreen=no,width=500,status=yes,toolbar=no,menubar=no,left=150,top=150,resizable=no,location=no');</script>"
            RegisterStartupScript("Image", scriptstr)
        Catch oexp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(oexp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, oexp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Child Menu"
    Private Sub btnChildMnu_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChildMnu.ServerClick
        Try
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = ToolTxt.Value.Trim
            Session("PrntIDs") = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "|" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ProcAsgnKeyFldValToSes()
            FnAssignToDataset()
            FnAsgnSessionVar()
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            Dim arrCommon() As String
            Dim i As Integer
            Dim strFunction As String
            strFunction = "FnOpenWindow("
            arrCommon = FnSplit(HDNCommon.Value, "|")
            For i = 0 To arrCommon.Length - 1
                If i = arrCommon.Length - 1 Then
                    strFunction += "'" & System.Web.HttpUtility.JavaScriptStringEncode(arrCommon(i)) & "')"
                Else
                    strFunction += "'" & System.Web.HttpUtility.JavaScriptStringEncode(arrCommon(i)) & "',"
                End If
            Next
            HDNCommon.Value = ""
            Dim ScriptStr As String
            ScriptStr = "<SCRIPT language='javascript'>" & strFunction & "</SCRIPT>"
            RegisterStartupScript("OpenChildPage", ScriptStr)
        Catch oexp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(oexp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, oexp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Element Event Calls"
    Private Sub TXTConstCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTConstCode.TextChanged
        Try
            TXTConstCode.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            Dim StrFunRet As Object
            StrFunRet = FnUIEventRtnFuncs("TXTConstCode", "TextChanged")
            If StrFunRet <> "-1" Then
                ViewState("IsFromEvent") = "True#TXTConstCode"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
            End If
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                Dim StrScript As String
                StrScript = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("TXTConstCode", StrScript)
            End If
            SetFocus("TXTConstCode")
        Catch oexp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(oexp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, oexp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub TXTPrdID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTPrdID.TextChanged
        Try
            TXTPrdID.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            Dim StrFunRet As Object
            StrFunRet = FnUIEventRtnFuncs("TXTPrdID", "TextChanged")
            If StrFunRet <> "-1" Then
                ViewState("IsFromEvent") = "True#TXTPrdID"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
            End If
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                Dim StrScript As String
                StrScript = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("TXTPrdID", StrScript)
            End If
            SetFocus("TXTPrdID")
        Catch oexp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(oexp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, oexp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub CBOCustomerType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBOCustomerType.SelectedIndexChanged
        Try
            CBOCustomerType.Attributes.Add("OnSelectedIndexChanged", "fnOnProcessStart();")
            Dim StrFunRet As Object
            StrFunRet = FnUIEventRtnFuncs("CBOCustomerType", "SelectedIndexChanged")
            If StrFunRet <> "-1" Then
                ViewState("IsFromEvent") = "True#CBOCustomerType"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
            End If
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                Dim StrScript As String
                StrScript = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("CBOCustomerType", StrScript)
            End If
        Catch oexp As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(oexp)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, oexp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Initilizing Entity Variables Object"
    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(24)
            '1. Logged_in_UserID
            ColnEntVar(0) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")
            '2. Logged_in_UserRole (In Slab Page  It will be used as Slab Name)
            ColnEntVar(1) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")
            '3. Logged_in_LogDt
            ColnEntVar(2) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")
            '4. Logged_in_LogTime
            ColnEntVar(3) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")
            '5. Current_MenuID
            ColnEntVar(4) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")
            '6. Current_Screen_Label/ID
            ColnEntVar(5) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")
            '7. Current_Operation_Tag(X,Z,M)
            ColnEntVar(6) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")
            '8. Current_SavedRec_Status_Flag
            ColnEntVar(7) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")
            '9. Current_Task_Name
            ColnEntVar(8) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")
            '10. Logged_in_BranchID
            ColnEntVar(9) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")
            '11. Logged_in_BranchName
            ColnEntVar(10) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")
            '12. Logged_in_Bussiness_Date
            ColnEntVar(11) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")
            '13. Logged_in_Branch_Currency
            ColnEntVar(12) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")
            '14. Logged_in_Branch_Language
            ColnEntVar(13) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")
            '15. Screen_AccessRights_PartII
            ColnEntVar(14) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")
            '16. Current_System_Date_Time
            ColnEntVar(15) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")
            '17. Current_Browser_Language
            ColnEntVar(16) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")
            '18. Session Id
            ColnEntVar(17) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")
            '19. OM
            ColnEntVar(18) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")
            '20. OM
            ColnEntVar(19) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")
            '21. Company Name
            ColnEntVar(20) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")
            '22. Record Modified Status (Used by UL Pages)
            ColnEntVar(21) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")
            '23. Modified By (Used by UL Pages)
            ColnEntVar(22) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")
            '24. Modified Date (Used by UL Pages)
            ColnEntVar(23) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")
            '25. Record Status (Used by UL Pages)
            ColnEntVar(24) = New Microsoft.VisualBasic.Collection()
            ColnEntVar(24).Add("", "INNERTEXT")
            ColnEntVar(24).Add("evRecAcctStatus", "NAME")
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

End Class
