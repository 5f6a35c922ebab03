Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web
Imports System.Web.Security
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System
Imports System.Xml.XPath
Imports System.XML.Xsl
Imports System.String
Imports System.DBNull
Imports System.Array
Imports System.Object
Imports System.Math
Imports System.Data
Imports TTDataAccess
Imports Microsoft.VisualBasic
Imports System.Xml.Serialization
Imports WELNONOFRW
Imports OMCustInfo
Imports TTtext
Imports System.text
Imports System.Web.Script.Serialization
Imports DAL_CustInfo.DAL_CustInfo


Partial Public Class UL_Claim
    Inherits System.Web.UI.Page

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '*************************************************************
        ' PROCEDURE NAME : btnHdnErrMsg_ServerClick
        '*************************************************************
        ' DESCRIPTION  : Specifies the function to be executed for an event handles.
        '                This click event is trigerred from the layout table when 
        '                return value from dll is '-1'.  
        '                In layout table btnHdnErrMsg = '-1' and the msgbox is
        '                displayed, this function gets executed.
        '                Allow Override is checked.
        ' INPUT        :  
        ' OUTPUT       : 
        '*************************************************************
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim strConfirm As String 'Confirmation from user
        Dim StrTmpIsFromEvent() As String
        Try
            '
            strConfirm = HdnErrMsgvalue.Value                     'Assgin the Msg button clicked by user
            '
            If strConfirm = "Y" Then
                '
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                '
                HdnErrMsgvalue.Value = ""
                '
            Else
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage = True Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    ViewState("IsFromPostBack") = "False"
                    Exit Sub
                End If
                If Not IsNothing(ViewState("IsFromEvent")) Then
                    StrTmpIsFromEvent = ViewState("IsFromEvent").Split("#")
                    Select Case StrTmpIsFromEvent.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = StrTmpIsFromEvent(0)
                        Case 2
                            ViewState("IsFromEvent") = StrTmpIsFromEvent(0)
                            SetFocus(StrTmpIsFromEvent(1))
                    End Select
                End If
                '
                If ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If blnHasChildPage = True Then
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    FnRetriveFromDs()
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    ToolTxt.Value = ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ViewState("IsFromEvent") = "False"
                End If
            End If
            '
        Catch ex As Exception
            '
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
            '
        End Try
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    End Sub
    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '*************************************************************
        ' PROCEDURE NAME : Page_Unload
        '*************************************************************
        ' DESCRIPTION  : Specifies the function to be executed for an event handles.
        ' INPUT        :  
        ' OUTPUT       : 
        '*************************************************************
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            '
            ActionTag = Nothing
            objErr = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
            strlang = Nothing
            dsXML = Nothing
            StrErrMsg = Nothing
            blnAllowOverride = False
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
            IsChildPage = False
            blnHasChildPage = False
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
            '
        Catch ex As Exception
            '
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
            '
        End Try
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    End Sub
#Region "Define the Entry Coll variables for App Rules"
    Private Sub procInitEntVar()
        Try
            'Entity variables to be assigned on Page Load from the Session objects
            ColnEntVar = New Collection(23) {}
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")
            'Entity Variables to be assigned on Page Load using Hidden Fields
            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")
            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")
            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")
            'For Dyn Om Enrty Variable
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")
            'For Displaying Comapny Name in the headet 
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")
            'For Validation of Pagevalue Changes
            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")
            'For Audit Trail Values
            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")
            'For Audit Trail Values
            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")

        Catch ex As Exception
            Throw

        End Try
    End Sub
#End Region

#Region "Page/Control Level Validations"

#Region "Btn Up"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '*************************************************************
    ' PROCEDURE NAME : ProcBtnUp
    '*************************************************************
    ' DESCRIPTION   :
    ' INPUT         :  
    ' OUTPUT        : 
    '*************************************************************
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ProcBtnUp()
        Dim UpMnudsXML As DataSet
        Dim upLink As String
        Dim SecUpLink As String
        Dim MnuType As String
        Dim script As String
        Dim SaveStr As String
        Try
            '
            UpMnudsXML = New DataSet

            UpMnudsXML = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, _
                        FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                        Session("evUsrId"), Session("evJobRole"))


            If UpMnudsXML.Tables.Count > 0 Then
                Dim UpRow As DataRow
                UpRow = UpMnudsXML.Tables(0).Rows(0)
                '**************************************************************************
                'Save The Page Query String Value ACR, SCR , MID And MPT
                SaveStr = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(UpRow("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(UpRow("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(UpRow("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(UpRow("AccessRights").Trim, "String")
                'Initial url 
                upLink = FnChkDBNull(UpRow("link").Trim, "String")
                'MnuType Can be either "M(Main)" or "L(LeafNode)"
                MnuType = FnChkDBNull(UpRow("MnuType").Trim, "String")
                'For Main Up Nav URl U is need in link .for child position zero is -1
                If MnuType = "M" Then
                    SecUpLink = upLink
                Else
                    'Change the querystring Value *****************************
                    SecUpLink = upLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                'Restore The Orginal Value
                HdnPageQryStrVal.Value = SaveStr
                UpRow = Nothing
                '***************************************************************************
                script = "<SCRIPT language='javascript'>FnLinkUp('" + SecUpLink + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", script)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region


#Region "BtnClose"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '*************************************************************
    ' PROCEDURE NAME : ProcBtnClose
    '*************************************************************
    ' DESCRIPTION   :
    ' INPUT         :  
    ' OUTPUT        : 
    '*************************************************************
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ProcBtnClose()
        Dim TopMnudsXML As DataSet
        Dim topLink As String
        Dim SectopLink As String
        Dim MnuType As String
        Dim script As String
        Dim SaveStr As String
        Try
            '
            TopMnudsXML = New DataSet
            TopMnudsXML = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, _
                            FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                            Session("evUsrId"), Session("evJobRole"))
            If TopMnudsXML.Tables.Count > 0 Then
                Dim topRow As DataRow
                topRow = TopMnudsXML.Tables(0).Rows(0)
                '**************************************************************************
                'Save The Page Query String Value ACR, SCR , MID And MPT
                SaveStr = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(topRow("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(topRow("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(topRow("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(topRow("AccessRights").Trim, "String")
                'Initial url 
                topLink = FnChkDBNull(topRow("link").Trim, "String")
                'MnuType Can be either "M(Main)" or "L(LeafNode)"
                MnuType = FnChkDBNull(topRow("MnuType").Trim, "String")
                'For Main Up Nav URl U is need in link .for child position zero is -1
                If MnuType = "M" Then
                    SectopLink = topLink
                Else
                    'Change the querystring Value *****************************
                    SectopLink = topLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)

                End If
                'Restore The Orginal Value
                HdnPageQryStrVal.Value = SaveStr
                topRow = Nothing
                '***************************************************************************
                script = "<SCRIPT language='javascript'>FnLinkUp('" + SectopLink + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", script)
            End If
            '
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#End Region
#Region "Set/Retrieve Coll(s) to/from Session"

#Region "Coll(s)"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '*************************************************************
    ' PROCEDURE NAME : AsgnEntColintoStorage
    '*************************************************************
    ' DESCRIPTION   : This procedure assign the ColnEntVar into the sesssion
    ' INPUT         : 
    ' OUTPUT        : 
    '*************************************************************
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub AsgnEntColintoStorage()
        Try
            '
            Dim StrScrid As String
            StrScrid = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            '
            If Session(StrScrid + "EntColl") Is Nothing Then
                Session.Add(StrScrid + "EntColl", ColnEntVar)
            Else
                Session(StrScrid + "EntColl") = ColnEntVar
            End If
            '
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '*************************************************************
    ' PROCEDURE NAME : GetEntColFrmStorage
    '*************************************************************
    ' DESCRIPTION  : This procedure gets the the ColnEntVar from the sesssion
    ' INPUT        : 
    ' OUTPUT       : 
    '*************************************************************
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub GetEntColFrmStorage()
        Try
            '
            Dim StrScrid As String
            StrScrid = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            '
            If Not Session(StrScrid + "EntColl") Is Nothing Then
                ColnEntVar = CType(Session(StrScrid + "EntColl"), Collection())
            Else
                procInitEntVar()
            End If
            '
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Dsflds"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '*************************************************************
    ' PROCEDURE NAME : AsgnDsfldsintoSession
    '*************************************************************
    ' DESCRIPTION  :  This procedure assign the dsflds into the sesssion
    ' INPUT        : 
    ' OUTPUT       :
    '*************************************************************
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub AsgnDsfldsintoSession()
        Try
            '
            Dim StrScrid As String
            StrScrid = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            '
            If Session(StrScrid + "Dsflds") Is Nothing Then
                Session.Add(StrScrid + "Dsflds", dsFlds)
            Else
                Session(StrScrid + "Dsflds") = dsFlds
            End If
            ' '
        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '*************************************************************
    ' PROCEDURE NAME : GetDsfldsFrmSession
    '*************************************************************
    ' DESCRIPTION  : This procedure gets the the dsflds from the sesssion
    ' INPUT        : 
    ' OUTPUT       : 
    '*************************************************************
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub GetDsfldsFrmSession()
        Try
            '
            Dim StrScrid As String
            StrScrid = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not Session(StrScrid + "Dsflds") Is Nothing Then
                dsFlds = CType(Session(StrScrid + "Dsflds"), DataSet)
            End If
            ' '
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#End Region

   
#Region "Page Load"

#Region "Refresh Sessions"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '*************************************************************
    ' PROCEDURE NAME : ProcRefreshSessions
    '*************************************************************
    ' DESCRIPTION  : Special Procedure to handle the toolbar which should find out each time
    '                after postback, so it cannot be get from session 
    ' INPUT        : 
    ' OUTPUT       : 
    '*************************************************************
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ProcRefreshSessions()
        Try
            '
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
            '
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region


#End Region

#Region "Page Load"

#Region "Refresh Session"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '*************************************************************
    ' PROCEDURE NAME : ProcAsgnEntValues
    '*************************************************************
    ' DESCRIPTION  : Special Procedure to handle the toolbar which should find out each time
    '                after postback, so it cannot be get from session 
    ' INPUT        : 
    ' OUTPUT       : 
    '*************************************************************
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            'LBLCmpName
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
            '
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region




#End Region

#Region "Transaction"

#Region "Save"

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '*************************************************************
    ' PROCEDURE NAME : ProcDraftAction
    '*************************************************************
    ' DESCRIPTION  : Handles Action for Draft Toolbar
    ' INPUT        : 
    ' OUTPUT       : 
    '*************************************************************
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private Sub ProcDraftAction()
        Dim ValRet As Object
        Try
            ValRet = FnSaveValues()
            If ValRet <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Get History"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '*************************************************************
    ' PROCEDURE NAME : ProcGetHistoryAction
    '*************************************************************
    ' DESCRIPTION  : Handles Action for Get History Toolbar
    ' INPUT        : 
    ' OUTPUT       : 
    '*************************************************************
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    'Start:Recode button
    Private Sub ProcGetHistoryAction()
        '-- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -
        Dim ValRet As Object
        Try
            ValRet = FnGetHistoryValues()
            If ValRet <> "-1" Then

                FnShowMsgPage(ToolTxt.Value.Trim, False)

            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub
    'End:Recode button

#End Region

#Region "Get Draft"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '*************************************************************
    ' PROCEDURE NAME : ProcGetDraftAction
    '*************************************************************
    ' DESCRIPTION  : Handles Action for Get Draft Toolbar
    ' INPUT        : 
    ' OUTPUT       : 
    '*************************************************************
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private Sub ProcGetDraftAction()
        Dim ValRet As Object
        Try
            ValRet = FnGetDraftValues()
            If ValRet <> "-1" Then

                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ProcShowRecGrid()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)

                FnEnableBtnCtls(True)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#End Region


End Class
