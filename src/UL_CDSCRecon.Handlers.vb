Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml
Imports System.Math

Imports TTUIXmlMgr
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports Microsoft.VisualBasic.Collection

Imports DAL_WELNONO.DAL_WELNONO
Imports DAL_WELNONO.VO_WELNONO
Imports WELNONO.SAM

Imports System.Web.HttpServerUtility
Imports WELNONO.OM_CustInfo


Partial Public Class UL_CDSCRecon
    Inherits System.Web.UI.Page


#Region " Common Variable Declrations "

#Region "Page Specific variable Declaration"

#End Region

#Region "Code Written for Exception Manger Impl / Initialization of Page Specific Variable"

#End Region


#End Region

#Region " Web Form Designer Generated Code "

#End Region

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch exp As Exception
            'Storing the Exception details into Central Exception XMl

            ExceptionManager.Publish(exp)
            'Passing only user defined message
            Session("TTErrMsg") = (TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp))
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            Dim rtnval As Object
            Dim OMSplValue As String
            rtnval = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If rtnval <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Return
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                If FnRtnColValue("evOMSplValue") <> "" Then
                    OMSplValue = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("btnHidden", OMSplValue)
                End If
            End If
        Catch exp As Exception
            'Storing the Exception details into Central Exception XMl

            ExceptionManager.Publish(exp)
            'Passing only user defined message
            Session("TTErrMsg") = (TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp))
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If
        Catch exp As Exception
            'Storing the Exception details into Central Exception XMl

            ExceptionManager.Publish(exp)
            'Passing only user defined message
            Session("TTErrMsg") = (TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp))
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub


    ''''''''''     PARENT BLOCK CODE        '''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch exp As Exception
            'Storing the Exception details into Central Exception XMl

            ExceptionManager.Publish(exp)
            'Passing only user defined message
            Session("TTErrMsg") = (TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp))
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch exp As Exception
            'Storing the Exception details into Central Exception XMl

            ExceptionManager.Publish(exp)
            'Passing only user defined message
            Session("TTErrMsg") = (TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp))
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    ''''*****************************************************************************
    ''''*****************************************************************************
    '' Copy this into the main page of the Parent Block after making the necessary changes marked in BOLD
    ''''*****************************************************************************
    ''''*****************************************************************************
    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch exp As Exception
            'Storing the Exception details into Central Exception XMl

            ExceptionManager.Publish(exp)
            'Passing only user defined message
            Session("TTErrMsg") = (TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp))
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Dim blncheck As Boolean
        Dim strmsgtype As String
        Dim StrScrId As String
        Try

            blncheck = False
            strmsgtype = HdnErrMsgvalue.Value
            '''''''''''''''''''''''''''''''''''''''''''***********************************
            ''' CAUTION: In the below given code, make changes marked in BOLD
            '''''''''''''''''''''''''''''''''''''''''''***********************************

            'Added for BR Exception
            'Below code is added to handle override in BR Exception. Since Bypass option is
            'not avaliable there are chances that it may show error message for Save/Authorise
            'If the Record has Business Rule Failure. In such cases, thie method will just confirm
            'from user to continue with original action specified by user
            If strmsgtype = "Y" And Me.FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            Else
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    'If Childpage is open then set the sessions
                    If IsChildPage Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    Me.ViewState("IsFromPostBack") = "False"
                    StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(StrScrId & "EntColl") = Nothing
                    Session(StrScrId & "Dsflds") = Nothing
                    Return
                End If
                If Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    Dim StrColl() As String
                    StrColl = Me.ViewState("IsFromEvent").Split("#")
                    Select Case StrColl.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = StrColl(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = StrColl(0)
                            SetFocus(StrColl(1))

                    End Select

                End If

                If Me.ViewState("IsFromEvent") <> "True" Then
                    'It is for Page Closing When enter in Modify Mode and press the close-search button
                    If ToolTxt.Value = "C" Then
                        If Me.FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then

                            If strmsgtype = "N" Then
                                blncheck = True
                            ElseIf blnHasChildPage Then
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                Me.ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If


                    FnRetriveFromDs()
                    If blncheck Then
                        Me.ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then
                        Me.ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                        FnToolbarActions(Me.ViewState("PreTBAction"), True)
                    End If

                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")

                    FnRecModifyStatus(True)

                    FnChangeToPreTBAction()

                Else
                    Me.ViewState("IsFromEvent") = "False"
                End If
            End If


        Catch exp As Exception
            'Storing the Exception details into Central Exception XMl

            ExceptionManager.Publish(exp)
            'Passing only user defined message
            Session("TTErrMsg") = (TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp))
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    '*****************************************************************************************
    '* Global Page Unload
    '* 
    '* Clean-up page level objects, variables, set them to nothing
    '*****************************************************************************************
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
            IsChildPage = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch exp As Exception
            'Storing the Exception details into Central Exception XMl
            ExceptionManager.Publish(exp)
            'Passing only user defined message
            Session("TTErrMsg") = (TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp))
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnChildMnu_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChildMnu.ServerClick
        Dim StrOpenpage As String
        Dim intCnt As Integer
        Dim StrOpenWindow As String
        Dim strTemp() As String
        Try
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = ToolTxt.Value.Trim
            Session("PrntIDs") = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "|" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ProcAsgnKeyFldValToSes()
            FnAssignToDataset()
            Call FnAsgnSessionVar()
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            strTemp = FnSplit(HDNCommon.Value, "|")
            StrOpenWindow = "FnOpenWindow("
            For intCnt = 0 To strTemp.Length - 1
                If intCnt = strTemp.Length - 1 Then
                    StrOpenWindow = StrOpenWindow & "'" & HttpUtility.JavaScriptStringEncode(strTemp(intCnt)) & "')"
                Else
                    StrOpenWindow = StrOpenWindow & "'" & HttpUtility.JavaScriptStringEncode(strTemp(intCnt)) & "',"
                End If
            Next
            HDNCommon.Value = ""
            StrOpenpage = "<SCRIPT language='javascript'>" & StrOpenWindow & "</SCRIPT>"
            RegisterStartupScript("OpenChildPage", StrOpenpage)
        Catch exp As Exception
            'Storing the Exception details into Central Exception XMl

            ExceptionManager.Publish(exp)
            'Passing only user defined message
            Session("TTErrMsg") = (TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp))
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    '*****************************************************************************************
    '* Procedure:        procInitEntVar
    '* 
    '* Description:      This function is used to Fill entry variables to column collection
    '*****************************************************************************************

    Private Sub procInitEntVar()
        Try

            ColnEntVar = New Collection(24) {}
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

            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")


            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")

            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")

            'Code Added  on 7-Sep-2010 for Modified flag 
            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")

            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")

            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")

            'Added for checking whether the record is existing
            ColnEntVar(24) = New Collection
            ColnEntVar(24).Add("", "INNERTEXT")
            ColnEntVar(24).Add("evRecAcctStatus", "NAME")

        Catch exp As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcBtnUp()
        Dim DsUp As DataSet
        Dim StrLinkUp As String
        Dim StrRedir As String
        Dim strMnuType As String
        Dim StrScript As String
        Dim StrTmpHdVal As String

        Try
            Dim tmpstr() As String


            DsUp = New DataSet

            'TTREQ061209
            DsUp = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))


            If DsUp.Tables.Count > 0 Then
                Dim dr As DataRow
                dr = DsUp.Tables(0).Rows(0)
                StrTmpHdVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dr.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr.Item("AccessRights").Trim, "String")
                StrLinkUp = FnChkDBNull(dr.Item("link").Trim, "String")
                strMnuType = FnChkDBNull(dr.Item("MnuType").Trim, "String")

                If strMnuType = "M" Then
                    StrRedir = StrLinkUp
                Else
                    tmpstr = {StrLinkUp, "?ACR=", FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "&MID=", FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "&SCR=", FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "&MPT=", FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)}
                    StrRedir = String.Concat(tmpstr)
                End If
                HdnPageQryStrVal.Value = StrTmpHdVal
                dr = Nothing
                StrScript = "<SCRIPT language='javascript'>FnLinkUp('" + HttpUtility.JavaScriptStringEncode(StrRedir) + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", StrScript)
            End If

        Catch exp As Exception
            Throw
        End Try
    End Sub

End Class
