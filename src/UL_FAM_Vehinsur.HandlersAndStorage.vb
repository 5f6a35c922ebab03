Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System
Imports System.Xml.XPath
Imports System.Web.HttpContext
Imports System.Configuration
Imports System.Configuration.ConfigurationManager
Imports System.Web.HttpServerUtility
Imports System.Web.UI.Page
Imports TTWebUtils
Imports TTXmlTools
Imports TTWebParams
Imports System.Web.Security
Imports System.Xml.XPath.XPathNavigator
Imports System.Xml.XPath.XPathExpression
Imports System.Xml.Serialization
Imports System.NumberFormatInfo
Imports System.Resources
Imports System.Reflection
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.Mail
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Web.UI.WebControls.DataGrid
Imports System.Web.UI.WebControls.DataGridColumn
Imports System.EventArgs
Imports System.Web.UI.WebControls.Style
Imports WELNONOFRW
Imports BuisnessLayer = DAL_CustInfo.EN
Imports EntityLayer = OM_CustInfo.OM.Loans
Imports DataLayer = DAL_CustInfo
Imports TTsec = WELNONO.SAM

Partial Public Class UL_FAM_Vehinsur
    Inherits System.Web.UI.Page

#Region "*****  FUNCTIONS  *****"          ' FUNCTIONS

    '********************************************************************************************
    '*******************DECLARATIONS***** Global Variables*************************************
    '********************************************************************************************
    ' NOTES:
    '
    'Type 1 -Page Functions applicable only to this page
    '        -It is grouped by Functions
    '        -Naming Convetion is according to Functions.
    '
    'Type 2 - PageCom Functions that relate to more than one page but belong to this screen family
    '        - It is grouped by Functions
    '        - Naming Convetion is according to Functions and preceded by 'Com' to show that it is a
    '          commonly used function for this screen family.
    '
    'Type 3 -Common Functions applicable to all screens
    '        -It is grouped by Alphabets, Subgrouped by characters.
    '        -Naming Convetion is according to Abbrevations defined in Abbr.aspx which is in Include
    '         folder and is preceded by 'Fn' to indicate that it is a Function


    'DECLARATIONS***** Global Variables************************************************

    'Global Variables Used For UI Multilingualism



    '********************************************************************************************
    '*******************END of DECLARATIONS******************************************************
    '********************************************************************************************
#End Region


#Region " ******  EVENTS  ***** "          ' EVENTS

    '**********************************************************************************
    '**     Class                   :    Buttons
    '**     Module                  :    Server Click
    '**
    '**     Event Name              :     btnParent
    '**     Trigerring Condition    :     On Clicking This Button
    '** 
    '**     Description             :    Procesing Done By btnUpMenu
    '**
    '**     Input Params            :    None
    '**
    '**     Returns                 :    None 
    '**********************************************************************************
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) _
            Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            'SESSION USED FOR SECURITY.IT CONTAINS NAME OF WHICH BUTTON IS TRIGGERED.ISFROM EVENT USED FROM OPPOSITE 
            'OM CHECKS ONLY IF THE BUTTON TRIGGERED IS UP BUTTON 
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, _
                       ByVal e As System.EventArgs) _
        Handles BtnClose.ServerClick

        Try
            ProcBtnClose()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) _
                                    Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    '******************************************************************************************

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) _
                                    Handles btnHdnErrMsg.ServerClick


        Dim blnCancel As Boolean
        Dim blnOverRide As String

        Try

            blnCancel = False
            blnOverRide = HdnErrMsgvalue.Value

            'Certain Business Rule Exceptions Also Can Be Overridden
            'So Have To Check if any of those are thr too In These cases 
            'also Business Rule Exceptions can be Over-ridden
            'IN Vco technology There was no way to set this.
            'NOw By setting the global variable ,developer does the same.

            If blnOverRide = "Y" And FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then

                blnAllowOverride = True

                'Overriding for more than one Qc Bug
                Call FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                Call FnToolbarActions(ToolTxt.Value.Trim, True)

                HdnErrMsgvalue.Value = ""

            Else

                If Me.ViewState("IsFromPostBack") = "True" Then

                    ProcBtnUp()
                    If IsChildPage = True Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    Me.ViewState("IsFromPostBack") = "False"
                    Dim strScrId As String
                    strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(strScrId & "EntColl") = Nothing
                    Session(strScrId & "Dsflds") = Nothing
                    Exit Sub


                ElseIf Not IsNothing(Me.ViewState("IsFromEvent")) Then

                    Dim StrFocusedCtrl() As String
                    StrFocusedCtrl = Me.ViewState("IsFromEvent").Split("#")
                    Select Case StrFocusedCtrl.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = StrFocusedCtrl(0)

                            'Since its a BC we can setfocus
                            'directly
                        Case 2
                            Me.ViewState("IsFromEvent") = StrFocusedCtrl(0)
                            SetFocus(StrFocusedCtrl(1))
                    End Select

                End If

                If Me.ViewState("IsFromEvent") <> "True" Then


                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If blnOverRide = "N" Then
                                blnCancel = True
                            ElseIf Me.blnHasChildPage Then
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                Me.ViewState("PreTBAction") = "M"
                            End If
                        End If

                    End If


                    FnRetriveFromDs()
                    If blnCancel = True Then
                        Me.ViewState("PreTBAction") = "Z"
                        Call ProcCancelAction()
                        'to handle the cancel scenario
                    ElseIf StrScrType = "V" And Me.ViewState("PreTBAction") = "V" Then
                        Me.ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                        FnToolbarActions(Me.ViewState("PreTBAction"), True)
                    End If


                    ' Moved from SvcDisableCtrls
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)

                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    Call FnRecModifyStatus(True)
                    Call FnChangeToPreTBAction()


                Else
                    Me.ViewState("IsFromEvent") = "False"
                End If

            End If
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ActionTag = Nothing
            objErr = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing

            strlang = Nothing
            dsXML = Nothing

            StrErrMsg = Nothing 'Change for Validating Error Msg In Scr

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
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region



    '*******************************************************************************************
    '---------       Private Procedure Definitions to be called in this page ------------------
    '*******************************************************************************************

#Region "  PRIVATE PROCEDURES"
    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)
            ' assign user id stored in the session variable that replaces the tag evUsrId
            ColnEntVar(0) = New Collection()
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", , )

            'User Id value is assigned to the tag named 'evUsrId'
            ColnEntVar(0).Add("evUsrId", "NAME", , )


            ' assign jobrole stored in the session variable that replaces the tag evJobRole
            ColnEntVar(1) = New Collection()
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", , )

            'Job Role value is assigned to the tag  'evJobRole'
            ColnEntVar(1).Add("evJobRole", "NAME", , )


            ' assign login date stored in the session variable that replaces the tag evLogDt
            ColnEntVar(2) = New Collection()
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", , )

            'Login Date value is assigned to the tag 'evLogDt'
            ColnEntVar(2).Add("evLogDt", "NAME", , )

            ' assign login time stored in the session variable that replaces the tag evLogTime
            ColnEntVar(3) = New Collection()
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", , )
            'Login Time value is assigned to the tag 'evLogTime'
            ColnEntVar(3).Add("evLogTime", "NAME", , )

            ' assign menu ID stored in the page values that replaces the tag evMnuId
            ColnEntVar(4) = New Collection()
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT", , )

            'Menu Id value is assigned to the tag 'evMnuId'
            ColnEntVar(4).Add("evMnuId", "NAME", , )

            ColnEntVar(5) = New Collection()
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT", , )

            'Screen Id value is assigned to the tag 'evScrId'
            ColnEntVar(5).Add("evScrId", "NAME", , )


            ' assign action tag that replaces the tag evOprtnTag
            ColnEntVar(6) = New Collection()
            ColnEntVar(6).Add("Z", "INNERTEXT", , )

            'Operation Tag value is assigned to the tag 'evOprtnTag'
            ColnEntVar(6).Add("evOprtnTag", "NAME", , )

            ' assign Row Status Tag
            ColnEntVar(7) = New Collection()
            ColnEntVar(7).Add("", "INNERTEXT", , )

            'Row Status  value is assigned to the tag 'evRecStatus'
            ColnEntVar(7).Add("evRecStatus", "NAME", , )

            ' assign Task Tag that replaces the tag evTaskName
            ColnEntVar(8) = New Collection()
            ColnEntVar(8).Add("", "INNERTEXT", , )

            ' Task  value is assigned to the tag 'evTaskName'
            ColnEntVar(8).Add("evTaskName", "NAME", , )

            ' assign Branch Id stored in the session variable that replaces the tag evBrId
            ColnEntVar(9) = New Collection()
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", , )

            'Branch Id value is assigned to the tag 'evBrId'
            ColnEntVar(9).Add("evBrId", "NAME", , )

            ' Branch Name value is assigned to the tag 'evBrName'

            ColnEntVar(10) = New Collection()
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", , )

            ColnEntVar(10).Add("evBrName", "NAME", , )

            'Content of BussinessDate Session is assigned to the tag 'evBusnsDt'

            ColnEntVar(11) = New Collection()
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", , )

            ColnEntVar(11).Add("evBusnsDt", "NAME", , )

            ' assign Branch Currency that replaces the tag evBrCyId
            ColnEntVar(12) = New Collection()
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", , )

            'Branch Currnecy value is assigned to the tag 'evBrCyId'
            ColnEntVar(12).Add("evBrCyId", "NAME", , )


            ' assign Branch Language that replaces the tag evBrDefLangId
            ColnEntVar(13) = New Collection()
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", , )

            'Branch Language value is assigned to the tag 'evBrDefLangId'
            ColnEntVar(13).Add("evBrDefLangId", "NAME", , )

            ' assign Access Rights that replaces the tag evAccessRights
            ColnEntVar(14) = New Collection()
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT", , )

            'Access Rights value is assigned to the tag 'evAccessRights'
            ColnEntVar(14).Add("evAccessRights", "NAME", , )

            'Current TimeStamp is assigned to the tag 'evDateTime'
            ColnEntVar(15) = New Collection()
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", , )

            'Current date and time value is assigned to the tag 'evDateTime'
            ColnEntVar(15).Add("evDateTime", "NAME", , )

            ColnEntVar(16) = New Collection()
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", , )
            'Browser language value is assigned to the tag 'evUsrBrwLang'
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", , )

            'to assign unique id of the session
            ColnEntVar(17) = New Collection()
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", , )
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

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcBtnUp()
        ' Master Page Functionality
        Dim dsUpMenu As DataSet
        Dim StrLink As String
        Dim StrMnuTYpe As String
        Dim StrOpnLink As String
        Dim StrOpnLinkTemp As String
        Try
            dsUpMenu = New DataSet
            dsUpMenu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsUpMenu.Tables.Count > 0 Then
                With dsUpMenu.Tables(0).Rows(0)
                    StrOpnLinkTemp = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")
                    StrLink = FnChkDBNull(.Item("link").Trim, "String")
                    StrMnuTYpe = FnChkDBNull(.Item("MnuType").Trim, "String")
                    If StrMnuTYpe = "M" Then
                        StrOpnLink = StrLink
                    Else
                        StrOpnLink = StrLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    HdnPageQryStrVal.Value = StrOpnLinkTemp
                End With

                Dim StrScript As String
                StrScript = "<SCRIPT language='javascript'>" + "FnLinkUp('" + StrOpnLink + "')" + "</SCRIPT>"
                RegisterStartupScript("UpMenu", StrScript)
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Private Sub ProcBtnClose()
        Dim dsTopMunu As DataSet
        Dim StrLink As String
        Dim StrMnuTYpe As String
        Dim StrOpnLink As String
        Dim StrOpnLinkTemp As String
        Try
            dsTopMunu = New DataSet
            dsTopMunu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsTopMunu.Tables.Count > 0 Then
                With dsTopMunu.Tables(0).Rows(0)
                    StrOpnLinkTemp = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")
                    StrLink = FnChkDBNull(.Item("link").Trim, "String")
                    StrMnuTYpe = FnChkDBNull(.Item("MnuType").Trim, "String")
                    If StrMnuTYpe = "M" Then
                        StrOpnLink = StrLink
                    Else
                        StrOpnLink = StrLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    HdnPageQryStrVal.Value = StrOpnLinkTemp
                End With
                Dim StrScript As String
                StrScript = "<SCRIPT language='javascript'>" + "FnLinkUp('" + StrOpnLink + "')" + "</SCRIPT>"
                RegisterStartupScript("CloseMenu", StrScript)
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Private Sub AsgnEntColintoStorage()
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrScrId + "EntColl") Is Nothing Then
                Session.Add(StrScrId + "EntColl", ColnEntVar)
            Else
                Session(StrScrId + "EntColl") = ColnEntVar
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(StrScrId & "EntColl") Is Nothing) Then
                ColnEntVar = CType(Session(StrScrId & "EntColl"), Collection())
            Else
                procInitEntVar()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub AsgnDsfldsintoSession()
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If (Session(StrScrId + "Dsflds") Is Nothing) Then
                Session.Add(StrScrId + "Dsflds", dsFlds)
            Else
                Session(StrScrId + "Dsflds") = dsFlds
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub GetDsfldsFrmSession()
        Try
            Dim StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(StrScrId + "Dsflds") Is Nothing) Then
                dsFlds = CType(Session(StrScrId + "Dsflds"), DataSet)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region
End Class
