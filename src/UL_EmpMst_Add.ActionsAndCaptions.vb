Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONO.FRW.TTDeveloper
Imports System.Xml
Imports WELNONOFRW.FRW
Imports System.Security.Cryptography
Imports System.Web
Imports System.IO

Partial Public Class UL_EmpMst_Add
    Inherits System.Web.UI.Page 

#Region "Page Variables and Constants"
#End Region

#Region "Page Controls"
#End Region

#Region "Process (Tool Bar) Cancel Action"
    Private Sub ProcCancelAction()
        Try

            'Reset the variable so that the key fields is not enabled after the cancel operation  
            If IsChildPage = False Then
                'Clear the parent fields
                FnClearParentFrmCtls()
                'Clear the parent key fields
                FnClearParentFrmKeyCtls()
            End If
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Process (Tool Bar) Clear Action"
    Private Sub ProcClearAction()
        Try

            If ViewState("ClrKeyFlds") = True Then
                'Clear the key controls in the web page
                FnClearKeyCtls()
                'Clear the parent key fields
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                'Set the focus on the first key control
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If
            'If Clear Non Key Fields is True then Clear the controls
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then FnClearParentFrmCtls()
                'Set the focus on the first control
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Process (Tool Bar) Edit Action"
    Private Sub ProcEditAction()
        Try

            Dim RetVal As Object
            RetVal = FnRetValues()
            'if fnretvalue is not equal to -1 then show error message
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If
            FnRetriveFromDs() 
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            End If
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True) 
            If HDNDisableAll.Value = "Y" Then
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Process (Tool Bar) Add Action"
    Private Sub ProcAddAction()
        Try
            Dim RetVal As Object
            RetVal = FnRetValues()
            'if fnretvalue is not equal to -1 then show error message
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If
            If Not IsChildPage Then : FnClearParentFrmCtls() : End If

            FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Process Main Page Open Action"
    Private Sub ProcMainPgOpenAction()
        Try

            Dim RetVal As Object, strFQN As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), strProjID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), strMID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3), strUsrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            'Function to Chk License,Read DB from Table and Open the Con and assign to Dataset,If return val <> -1 then show msg else 
            'Assign the fields in the dataset to storage Control in MainMenu
            RetVal = FnRetValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            Else
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"
                ProcViewPgOpenAction()

            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Process View Page Open Action"
    Private Sub ProcViewPgOpenAction()
        Try

            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Process (Tool Bar) To change the screen view top undock position"
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strScript As String, ScrType As String
            If (ViewState("ScrType") <> Nothing) Then
                ScrType = ViewState("ScrType")
            ElseIf blnHasChildPage Then
                ScrType = "Y"
            Else
                ScrType = "N"
            End If
            HdnScrType.Value = Trim(ScrType)
            strScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(ScrType) & "');objTB.fnChangeTBBtn('" & Trim(ScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strScript)
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Set Focus On Ctrl"
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strScript As String
            strScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strScript)
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Process Register OMTask At Startup"
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try

            Dim strOMTaskScript As String = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", strOMTaskScript)
            Else
                RegisterStartupScript("DefaultOMTask", strOMTaskScript)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Process to declare value to the controls needed for NavigationRule Processing From Taskgroup.."
    ''Process To Clear The Value
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim i As Integer, dr As DataRow
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                dr = dsFlds.Tables("TBLOMTASK").Rows(i)
                dr("CTLID") = ""
                dr("ENABLE") = ""
                dr("VISIBLE") = ""
                dr("READONLY") = ""
                dr("ROWHIDE") = ""
                dr("CLEARCTL") = ""
                dr("FOCUSTOCTRL") = ""
                dr = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Proc Assign Captions"
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim strId As String
            Dim xmlNodeList As XmlNodeList
            Dim xmlNode As XmlNode
            Dim i As Integer
            For i = 0 To DView.Count - 1
                strId = "DETAIL/Table[PageCtlName='" & Mid(DView.Item(i).Item("Name"), strPrefix.Length + 2) & "']/PageCtlName"
                ' if captions present in xml file then set the text
                xmlNode = xmlDoc.SelectSingleNode(strId)
                If Not IsNothing(xmlNode) Then
                    xmlNodeList = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodeList.Count > 0 Then : xmlNodeList.Item(0).InnerText = DView.Item(i).Item("Value") : End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Proceddure for Child Menu "

    Private Sub ProcChildMenu(ByVal StrToolTxt As String) 
        Try

            Dim DsChild As DataSet = New DataSet, IntI As Integer, IntJ As Integer, strMenuId As String, strXML As String, xmlChildMenu As XmlDocument = New XmlDocument
            Dim dtrel As DataRelation


            If Request.QueryString("MID") <> "" Then
                strMenuId = Request.QueryString("MID")
            Else
                strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            DsChild = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), strMenuId, Session("evJobRole"))

            DsChild.DataSetName = "menubars"
            If DsChild.Tables.Count > 0 Then
                DsChild.Tables(0).TableName = "menus" 'to bind child menu
                If DsChild.Tables(0).Columns(0).ColumnName = "Exit" Then ' use to handle exit menu
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            If DsChild.Tables.Count > 1 Then ' new condition for handle the ststus
                If DsChild.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                Else
                    DsChild.Tables(1).TableName = "items"
                    'Create the DataRelation object 
                    dtrel = New DataRelation("items", DsChild.Tables(0).Columns(0), DsChild.Tables(1).Columns(0), True)
                    'Add the DataRelation object to the DataSet 
                    DsChild.Relations.Add(dtrel)
                    'Force Nesting of the child tables
                    dtrel.Nested = True
                End If
            End If

            For IntI = 1 To DsChild.Tables.Count - 1
                DsChild.Tables(IntI).TableName = "items" + IntI.ToString() 'to give the same table name for all child menu to bind

                If IntI + 1 <= DsChild.Tables.Count - 1 Then
                    'Create the DataRelation object
                    dtrel = New DataRelation("items" + IntI.ToString(), DsChild.Tables(IntI).Columns(1), DsChild.Tables(IntI + 1).Columns(0), True)
                    'Add the DataRelation object to the DataSet 
                    DsChild.Relations.Add(dtrel)
                    'Force Nesting of the child tables
                    dtrel.Nested = True
                End If
            Next
            strXML = DsChild.GetXml

            ''Rename the numbered child menu tables so that the menu binds to one table name
            If DsChild.Tables.Count > 1 Then
                For IntI = 1 To DsChild.Tables.Count - 1
                    strXML = Replace(strXML, "<items" + IntI.ToString() + ">", "<items>")
                    strXML = Replace(strXML, "</items" + IntI.ToString() + ">", "</items>")
                Next
            End If

            If DsChild.Tables.Count > 0 Then
                xmlChildMenu.LoadXml(strXML)
                Xml2.Document = xmlChildMenu
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Process Generate Report"
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try

            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim strRptScript As String = "<script language='javascript'>" & "window.open(" & "'" & StrReportPath & "'" & ",'OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strRptScript)
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Process Function to Assign Values to Captions"
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try

            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            LCBOWheRep.Text = FnAsgnCaptn(xmlDoc, "Whether Repatriate", "WheRep", objTdll.FNReadResource(strMenuId & "_WheRep", strlang, "CAPTION"))
            LTXTDomisalPla.Text = FnAsgnCaptn(xmlDoc, "Place Of Domicile/HomeState", "DomisalPla", objTdll.FNReadResource(strMenuId & "_DomisalPla", strlang, "CAPTION"))
            LCBOEmpBld.Text = FnAsgnCaptn(xmlDoc, "Blood Group", "EmpBld", objTdll.FNReadResource(strMenuId & "_EmpBld", strlang, "CAPTION"))
            LCBOWheMarr.Text = FnAsgnCaptn(xmlDoc, "Whether Married", "WheMarr", objTdll.FNReadResource(strMenuId & "_WheMarr", strlang, "CAPTION"))
            LTTDDTMarr_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date of Married", "DTMarr", objTdll.FNReadResource(strMenuId & "_DTMarr", strlang, "CAPTION"))
            LTXTCourDesc.Text = FnAsgnCaptn(xmlDoc, "Course Description", "CourDesc", objTdll.FNReadResource(strMenuId & "_CourDesc", strlang, "CAPTION"))
            LCBORelaBank.Text = FnAsgnCaptn(xmlDoc, "Relatives In Bank", "RelaBank", objTdll.FNReadResource(strMenuId & "_RelaBank", strlang, "CAPTION"))
            LCBOBnkSplCat.Text = FnAsgnCaptn(xmlDoc, "Special Category", "BnkSplCat", objTdll.FNReadResource(strMenuId & "_BnkSplCat", strlang, "CAPTION"))
            LTXTFamDesig.Text = FnAsgnCaptn(xmlDoc, "Designation", "FamDesig", objTdll.FNReadResource(strMenuId & "_FamDesig", strlang, "CAPTION"))
            LTXTFamComNam.Text = FnAsgnCaptn(xmlDoc, "Company Name", "FamComNam", objTdll.FNReadResource(strMenuId & "_FamComNam", strlang, "CAPTION"))
            LTXTFamAnnuInc.Text = FnAsgnCaptn(xmlDoc, "Annual Income", "FamAnnuInc", objTdll.FNReadResource(strMenuId & "_FamAnnuInc", strlang, "CAPTION"))
            LTTDFamDOJOrg_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Of Joining", "FamDOJOrg", objTdll.FNReadResource(strMenuId & "_FamDOJOrg", strlang, "CAPTION"))
            LCBOFamWheTrans.Text = FnAsgnCaptn(xmlDoc, "Whether Transferable Job", "FamWheTrans", objTdll.FNReadResource(strMenuId & "_FamWheTrans", strlang, "CAPTION"))
            LTXTFamComAdd.Text = FnAsgnCaptn(xmlDoc, "Company Address", "FamComAdd", objTdll.FNReadResource(strMenuId & "_FamComAdd", strlang, "CAPTION"))
            LTTDDTPromtion_TEXT.Text = FnAsgnCaptn(xmlDoc, "DT.Of Promotion To Present cadre", "DTPromtion", objTdll.FNReadResource(strMenuId & "_DTPromtion", strlang, "CAPTION"))
            LCBOFamIsEmp.Text = FnAsgnCaptn(xmlDoc, "Is Employee", "FamIsEmp", objTdll.FNReadResource(strMenuId & "_FamIsEmp", strlang, "CAPTION"))
            LTXTFamOccu.Text = FnAsgnCaptn(xmlDoc, "Occupation", "FamOccu", objTdll.FNReadResource(strMenuId & "_FamOccu", strlang, "CAPTION"))
            LTXTBnkRelNme.Text = FnAsgnCaptn(xmlDoc, "Relative Name", "BnkRelNme", objTdll.FNReadResource(strMenuId & "_BnkRelNme", strlang, "CAPTION"))
            LCBOBnkGen.Text = FnAsgnCaptn(xmlDoc, "Relative Gender", "BnkGen", objTdll.FNReadResource(strMenuId & "_BnkGen", strlang, "CAPTION"))
            LTXTPlace.Text = FnAsgnCaptn(xmlDoc, "Place", "Place", objTdll.FNReadResource(strMenuId & "_Place", strlang, "CAPTION"))
            LTTDFrmDT_TEXT.Text = FnAsgnCaptn(xmlDoc, "From Date", "FrmDT", objTdll.FNReadResource(strMenuId & "_FrmDT", strlang, "CAPTION"))
            LTTDToDT_TEXT.Text = FnAsgnCaptn(xmlDoc, "To Date", "ToDT", objTdll.FNReadResource(strMenuId & "_ToDT", strlang, "CAPTION"))
            LTXTClsObt.Text = FnAsgnCaptn(xmlDoc, "Class Obtained", "ClsObt", objTdll.FNReadResource(strMenuId & "_ClsObt", strlang, "CAPTION"))
            LCBOIsTech.Text = FnAsgnCaptn(xmlDoc, "Is Technical", "IsTech", objTdll.FNReadResource(strMenuId & "_IsTech", strlang, "CAPTION"))
            LCBOIsProf.Text = FnAsgnCaptn(xmlDoc, "Is Professional", "IsProf", objTdll.FNReadResource(strMenuId & "_IsProf", strlang, "CAPTION"))
            LTXTEmpNo.Text = FnAsgnCaptn(xmlDoc, "Employee No", "EmpNo", objTdll.FNReadResource(strMenuId & "_EmpNo", strlang, "CAPTION"))
            LTXTEmpName.Text = FnAsgnCaptn(xmlDoc, "Employee Name", "EmpName", objTdll.FNReadResource(strMenuId & "_EmpName", strlang, "CAPTION"))
            LTXTBranchID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BranchID", objTdll.FNReadResource(strMenuId & "_BranchID", strlang, "CAPTION"))
            LCBOEmpSex.Text = FnAsgnCaptn(xmlDoc, "Gender", "EmpSex", objTdll.FNReadResource(strMenuId & "_EmpSex", strlang, "CAPTION"))
            LCBOEmpRelign.Text = FnAsgnCaptn(xmlDoc, "Employee Religion", "EmpRelign", objTdll.FNReadResource(strMenuId & "_EmpRelign", strlang, "CAPTION"))
            LCBOEmpCast.Text = FnAsgnCaptn(xmlDoc, "Employee Caste", "EmpCast", objTdll.FNReadResource(strMenuId & "_EmpCast", strlang, "CAPTION"))
            LCBOLangRd.Text = FnAsgnCaptn(xmlDoc, "Read", "LangRd", objTdll.FNReadResource(strMenuId & "_LangRd", strlang, "CAPTION"))
            LCBOEmpDesig.Text = FnAsgnCaptn(xmlDoc, "Employee Designation", "EmpDesig", objTdll.FNReadResource(strMenuId & "_EmpDesig", strlang, "CAPTION"))
            LCBONation.Text = FnAsgnCaptn(xmlDoc, "Nationality", "Nation", objTdll.FNReadResource(strMenuId & "_Nation", strlang, "CAPTION"))
            LCBOEmpType.Text = FnAsgnCaptn(xmlDoc, "Employee Type", "EmpType", objTdll.FNReadResource(strMenuId & "_EmpType", strlang, "CAPTION"))
            LADDEmpResadd.Text = FnAsgnCaptn(xmlDoc, "Employee Address", "EmpResadd", objTdll.FNReadResource(strMenuId & "_EmpResadd", strlang, "CAPTION"))
            LCBOLangWt.Text = FnAsgnCaptn(xmlDoc, "Write", "LangWt", objTdll.FNReadResource(strMenuId & "_LangWt", strlang, "CAPTION"))
            LCBOFamRelation.Text = FnAsgnCaptn(xmlDoc, "RelationShip", "FamRelation", objTdll.FNReadResource(strMenuId & "_FamRelation", strlang, "CAPTION"))
            LTTDFamDOB_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Of Birth", "FamDOB", objTdll.FNReadResource(strMenuId & "_FamDOB", strlang, "CAPTION"))
            LCBOFamSex.Text = FnAsgnCaptn(xmlDoc, "Gender", "FamSex", objTdll.FNReadResource(strMenuId & "_FamSex", strlang, "CAPTION"))
            LCBOFamSpouse.Text = FnAsgnCaptn(xmlDoc, "Spouse/Depandent", "FamSpouse", objTdll.FNReadResource(strMenuId & "_FamSpouse", strlang, "CAPTION"))
            LCBOLang.Text = FnAsgnCaptn(xmlDoc, "Language", "Lang", objTdll.FNReadResource(strMenuId & "_Lang", strlang, "CAPTION"))
            LCBOLangsp.Text = FnAsgnCaptn(xmlDoc, "Speak", "Langsp", objTdll.FNReadResource(strMenuId & "_Langsp", strlang, "CAPTION"))
            LTTDEmpDOB_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Of Birth", "EmpDOB", objTdll.FNReadResource(strMenuId & "_EmpDOB", strlang, "CAPTION"))
            LTTDEmpDOJ_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Of Joining", "EmpDOJ", objTdll.FNReadResource(strMenuId & "_EmpDOJ", strlang, "CAPTION"))
            LTXTCourse.Text = FnAsgnCaptn(xmlDoc, "Course", "Course", objTdll.FNReadResource(strMenuId & "_Course", strlang, "CAPTION"))
            LTXTUnversty.Text = FnAsgnCaptn(xmlDoc, "University", "Unversty", objTdll.FNReadResource(strMenuId & "_Unversty", strlang, "CAPTION"))
            LTXTYrPass.Text = FnAsgnCaptn(xmlDoc, "Year Of Passing", "YrPass", objTdll.FNReadResource(strMenuId & "_YrPass", strlang, "CAPTION"))
            LTXTFamNam.Text = FnAsgnCaptn(xmlDoc, "Name", "FamNam", objTdll.FNReadResource(strMenuId & "_FamNam", strlang, "CAPTION"))
            LTXTGN_PersonalDetails.Text = FnAsgnCaptn(xmlDoc, "PersonalDetails", "PersonalDetails", objTdll.FNReadResource(strMenuId & "_PersonalDetails", strlang, "CAPTION"))
            LTXTGN_Qualification.Text = FnAsgnCaptn(xmlDoc, "Qualification", "Qualification", objTdll.FNReadResource(strMenuId & "_Qualification", strlang, "CAPTION"))
            LTXTGN_FamilyDetails.Text = FnAsgnCaptn(xmlDoc, "FamilyDetails", "FamilyDetails", objTdll.FNReadResource(strMenuId & "_FamilyDetails", strlang, "CAPTION"))
            LTXTGN_LanguagesKnown.Text = FnAsgnCaptn(xmlDoc, "LanguagesKnown", "LanguagesKnown", objTdll.FNReadResource(strMenuId & "_LanguagesKnown", strlang, "CAPTION"))

        Catch
            Throw
        End Try
    End Sub
#End Region

End Class
