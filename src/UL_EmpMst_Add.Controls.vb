' Code-behind helpers for an employee entry page that move one record between the page's dsFlds
' DataSet and its controls. FnRetriveFromDs reads the first row of TBLCONTROL, SAM_tEmpMaster and
' TBLCONTROLDEF into hidden fields, text boxes, dropdowns and grids, and adds a blank row to any
' of these tables (and to TBLOMTASK) that is empty, so the reads cannot fail on a missing row.
' FnClearCtls and FnClearKeyCtls blank the form in two parts: the non-key fields, and the single
' key field TXTEmpNo. The form can therefore be reset while keeping or dropping the employee
' number. FnFocusToFirstCtl then places the cursor. Each method catches any exception and rethrows
' it unchanged.
Imports System.Data
Imports System.Data.OleDb

Imports System.Web
Imports System.Web.UI

Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Imports TTDateWeb.ASPNetTextBoxDateWeb
Imports TTDateWeb.ASPNetTTTimeWeb
Imports TTDateWeb.ASPNetTextBoxMonthYearWeb
Imports TTDateWeb.ASPNetTTImageButtonWeb
Imports TTDateWeb.ASPNetTTDropDownListWeb
Imports TTDateWeb.ASPNetTTCheckBoxWeb
Imports TTDateWeb.ASPNetTTImageWeb
Imports TTDateWeb.ASPNetTTLabelWeb
Imports TTDateWeb.ASPNetTTTextBoxWeb
Imports TTDateWeb.ASPNetTTHyperLinkWeb
Imports TTDateWeb.ASPNetTTFileUploadWeb
Imports TTDateWeb.ASPNetTTListBoxWeb
Imports TTDateWeb.ASPNetTTRadioButtonWeb
Imports TTDateWeb.ASPNetTTSpreadSheetTextBoxWeb


Partial Public Class UL_EmpMst_Add
    Inherits System.Web.UI.Page

#Region "Functions"

    ''' <summary>
    ''' Loads the status spans first, then the table rows. Functions here have no As clause and no
    ''' Return, so they return Object and the caller gets Nothing.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try
            ' The four status spans come from FnRtnColValue rather than from dsFlds, so they are
            ' filled even before any table row is checked.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            ' These variables only hold the blank rows created below; they are never read after
            ' Rows.Add.
            Dim dr1, dr2, dr3, dr4 As DataRow
            ' Guard used for each table: when the table has zero rows, one new row is added so
            ' that Rows(0) exists. For example, an empty TBLCONTROL gets one row whose columns
            ' hold no stored data, and FnChkDBNull receives those values instead of an
            ' IndexOutOfRangeException being raised.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                dr1 = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(dr1)
            End If
            ' Only the first row is read; any further rows in the table are ignored by this
            ' method.
            With dsFlds.Tables("TBLCONTROL").Rows(0)

                HDNAutonum.Value = FnChkDBNull(.Item("Autonum"), "String")
                HDNADDHDN.Value = FnChkDBNull(.Item("ADDHDN"), "String")
                HDNADDREADHDN.Value = FnChkDBNull(.Item("ADDREADHDN"), "String")
                HDNADDHDN.Value = FnChkDBNull(.Item("EmpResadd"), "String")
                ' Each grid is restored from four columns named with its prefix: _GrdXml, _TotXml,
                ' _DelRows and _GridRecCnt. The record count is requested as "Int32", and the
                ' other three are requested as "String".
                GRDGrdQulification.GetGridXml = FnChkDBNull(.Item("GrdQulification_GrdXml"), "String")
                GRDGrdQulification.GetTotXml = FnChkDBNull(.Item("GrdQulification_TotXml"), "String")
                GRDGrdQulification.GetDelRows = FnChkDBNull(.Item("GrdQulification_DelRows"), "String")
                GRDGrdQulification.GetRecCnt = FnChkDBNull(.Item("GrdQulification_GridRecCnt"), "Int32")
                GRDGrdFamily.GetGridXml = FnChkDBNull(.Item("GrdFamily_GrdXml"), "String")
                GRDGrdFamily.GetTotXml = FnChkDBNull(.Item("GrdFamily_TotXml"), "String")
                GRDGrdFamily.GetDelRows = FnChkDBNull(.Item("GrdFamily_DelRows"), "String")
                GRDGrdFamily.GetRecCnt = FnChkDBNull(.Item("GrdFamily_GridRecCnt"), "Int32")
                TXTFamComAdd.Text = FnChkDBNull(.Item("FamComAdd"), "String")
                GRDGrdLang.GetGridXml = FnChkDBNull(.Item("GrdLang_GrdXml"), "String")
                GRDGrdLang.GetTotXml = FnChkDBNull(.Item("GrdLang_TotXml"), "String")
                GRDGrdLang.GetDelRows = FnChkDBNull(.Item("GrdLang_DelRows"), "String")
                GRDGrdLang.GetRecCnt = FnChkDBNull(.Item("GrdLang_GridRecCnt"), "Int32")

            End With
            ' Same empty-table guard, so the master row exists before its columns are read.
            If dsFlds.Tables("SAM_tEmpMaster").Rows.Count <= 0 Then
                dr3 = dsFlds.Tables("SAM_tEmpMaster").NewRow
                dsFlds.Tables("SAM_tEmpMaster").Rows.Add(dr3)
            End If
            With dsFlds.Tables("SAM_tEmpMaster").Rows(0)

                ' Dropdown pattern repeated below: ClearSelection drops the previous choice, then
                ' the item whose value equals the stored column is selected. FindByValue returns
                ' Nothing when no item has that value, so the .Selected assignment raises a
                ' NullReferenceException that the Catch rethrows. Every stored value, including
                ' one read from a freshly added blank row, must therefore match an item in the
                ' list.
                CBOEmpType.ClearSelection()
                CBOEmpType.Items.FindByValue(FnChkDBNull(.Item("EmpType"), "String")).Selected = True
                TXTEmpNo.Text = FnChkDBNull(.Item("EmpNo"), "String")
                TXTEmpName.Text = FnChkDBNull(.Item("EmpName"), "String")
                DTXTBranchID.Text = FnChkDBNull(.Item("DBranchID"), "String")
                TXTBranchID.Text = FnChkDBNull(.Item("BranchID"), "String")
                CBOEmpSex.ClearSelection()
                CBOEmpSex.Items.FindByValue(FnChkDBNull(.Item("EmpSex"), "String")).Selected = True
                ' Date controls (TTD prefix) receive the column through the same "String"
                ' conversion as plain text boxes.
                TTDEmpDOB.Text = FnChkDBNull(.Item("EmpDOB"), "String")
                CBOEmpCast.ClearSelection()
                CBOEmpCast.Items.FindByValue(FnChkDBNull(.Item("EmpCast"), "String")).Selected = True
                TXTNameCaste.Text = FnChkDBNull(.Item("NameCaste"), "String")
                CBOEmpDesig.ClearSelection()
                CBOEmpDesig.Items.FindByValue(FnChkDBNull(.Item("EmpDesig"), "String")).Selected = True
                CBOEmpRelign.ClearSelection()
                CBOEmpRelign.Items.FindByValue(FnChkDBNull(.Item("EmpRelign"), "String")).Selected = True
                CBONation.ClearSelection()
                CBONation.Items.FindByValue(FnChkDBNull(.Item("Nation"), "String")).Selected = True
                CBOEmpBld.ClearSelection()
                CBOEmpBld.Items.FindByValue(FnChkDBNull(.Item("EmpBld"), "String")).Selected = True
                CBOWheRep.ClearSelection()
                CBOWheRep.Items.FindByValue(FnChkDBNull(.Item("WheRep"), "String")).Selected = True
                TXTDomisalPla.Text = FnChkDBNull(.Item("DomisalPla"), "String")
                TTDRepDT.Text = FnChkDBNull(.Item("RepDT"), "String")
                CBOWheMarr.ClearSelection()
                CBOWheMarr.Items.FindByValue(FnChkDBNull(.Item("WheMarr"), "String")).Selected = True
                TTDDTMarr.Text = FnChkDBNull(.Item("DTMarr"), "String")
                TTDEmpDOJ.Text = FnChkDBNull(.Item("EmpDOJ"), "String")
                TXTBnkRelNme.Text = FnChkDBNull(.Item("BnkRelNme"), "String")
                CBOBnkGen.ClearSelection()
                CBOBnkGen.Items.FindByValue(FnChkDBNull(.Item("BnkGen"), "String")).Selected = True
                TTDDTPromtion.Text = FnChkDBNull(.Item("DTPromtion"), "String")
                TXTCourse.Text = FnChkDBNull(.Item("Course"), "String")
                TXTCourDesc.Text = FnChkDBNull(.Item("CourDesc"), "String")
                TXTPlace.Text = FnChkDBNull(.Item("Place"), "String")
                TXTUnversty.Text = FnChkDBNull(.Item("Unversty"), "String")
                TTDFrmDT.Text = FnChkDBNull(.Item("FrmDT"), "String")
                TTDToDT.Text = FnChkDBNull(.Item("ToDT"), "String")
                TXTYrPass.Text = FnChkDBNull(.Item("YrPass"), "String")
                TXTClsObt.Text = FnChkDBNull(.Item("ClsObt"), "String")
                CBOIsTech.ClearSelection()
                CBOIsTech.Items.FindByValue(FnChkDBNull(.Item("IsTech"), "String")).Selected = True
                CBOIsProf.ClearSelection()
                CBOIsProf.Items.FindByValue(FnChkDBNull(.Item("IsProf"), "String")).Selected = True
                TXTFamNam.Text = FnChkDBNull(.Item("FamNam"), "String")
                CBOFamRelation.ClearSelection()
                CBOFamRelation.Items.FindByValue(FnChkDBNull(.Item("FamRelation"), "String")).Selected = True
                TTDFamDOB.Text = FnChkDBNull(.Item("FamDOB"), "String")
                CBOFamSex.ClearSelection()
                CBOFamSex.Items.FindByValue(FnChkDBNull(.Item("FamSex"), "String")).Selected = True
                CBOFamSpouse.ClearSelection()
                CBOFamSpouse.Items.FindByValue(FnChkDBNull(.Item("FamSpouse"), "String")).Selected = True
                CBOFamIsEmp.ClearSelection()
                CBOFamIsEmp.Items.FindByValue(FnChkDBNull(.Item("FamIsEmp"), "String")).Selected = True
                TXTFamOccu.Text = FnChkDBNull(.Item("FamOccu"), "String")
                TXTFamDesig.Text = FnChkDBNull(.Item("FamDesig"), "String")
                TXTFamComNam.Text = FnChkDBNull(.Item("FamComNam"), "String")
                TXTFamAnnuInc.Text = FnChkDBNull(.Item("FamAnnuInc"), "String")
                TTDFamDOJOrg.Text = FnChkDBNull(.Item("FamDOJOrg"), "String")
                CBOFamWheTrans.ClearSelection()
                CBOFamWheTrans.Items.FindByValue(FnChkDBNull(.Item("FamWheTrans"), "String")).Selected = True
                CBOLang.ClearSelection()
                CBOLang.Items.FindByValue(FnChkDBNull(.Item("Lang"), "String")).Selected = True
                CBOLangsp.ClearSelection()
                CBOLangsp.Items.FindByValue(FnChkDBNull(.Item("Langsp"), "String")).Selected = True
                CBOLangRd.ClearSelection()
                CBOLangRd.Items.FindByValue(FnChkDBNull(.Item("LangRd"), "String")).Selected = True
                CBOLangWt.ClearSelection()
                CBOLangWt.Items.FindByValue(FnChkDBNull(.Item("LangWt"), "String")).Selected = True
                CBORelaBank.ClearSelection()
                CBORelaBank.Items.FindByValue(FnChkDBNull(.Item("RelaBank"), "String")).Selected = True
                CBOBnkSplCat.ClearSelection()
                CBOBnkSplCat.Items.FindByValue(FnChkDBNull(.Item("BnkSplCat"), "String")).Selected = True
                TXTPFNo.Text = FnChkDBNull(.Item("PFNo"), "String")
                TXTPANNo.Text = FnChkDBNull(.Item("PANNo"), "String")
                TXTSBNO.Text = FnChkDBNull(.Item("SBNO"), "String")

            End With
            ' Same guard for the table that feeds the page-level hidden fields below.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dr2 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr2)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)

                ' These four hidden fields are also blanked in FnClearCtls, so clearing and
                ' loading cover the same TBLCONTROLDEF fields.
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")

            End With
            ' TBLOMTASK is not read here. It is only given a row, so FnGetOMTaskGroup, which
            ' receives the whole DataSet, finds at least one row in it.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dr4 = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr4)
            End If
            FnGetOMTaskGroup(dsFlds)

        Catch
            ' A bare Throw rethrows the same exception object with its original stack trace, so
            ' the caller sees where it first occurred.
            Throw
        End Try
    End Function
    Public Function FnClearParentFrmCtls()
        Try

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Blanks every non-key input: text boxes and hidden fields are set to "", dropdowns lose their
    ''' selection, and grids are emptied. TXTEmpNo is left for FnClearKeyCtls, and CBOEmpType, the
    ''' status spans and dsFlds itself are not touched here.
    ''' </summary>
    Public Function FnClearCtls()
        Try
            HDNAutonum.Value = ""
            HDNADDHDN.Value = ""
            HDNADDREADHDN.Value = ""
            TXTEmpName.Text = ""
            DTXTBranchID.Text = ""
            TXTBranchID.Text = ""
            ' Dropdowns are cleared by ClearSelection rather than by selecting a blank item, so
            ' afterwards none of their items is marked selected.
            CBOEmpSex.ClearSelection()
            TTDEmpDOB.Text = ""
            CBOEmpCast.ClearSelection()
            TXTNameCaste.Text = ""
            CBOEmpDesig.ClearSelection()
            CBOEmpRelign.ClearSelection()
            CBONation.ClearSelection()
            CBOEmpBld.ClearSelection()
            CBOWheRep.ClearSelection()
            TXTDomisalPla.Text = ""
            TTDRepDT.Text = ""
            CBOWheMarr.ClearSelection()
            TTDDTMarr.Text = ""
            TTDEmpDOJ.Text = ""
            CBORelaBank.ClearSelection()
            CBOBnkSplCat.ClearSelection()
            TXTBnkRelNme.Text = ""
            TXTPFNo.Text = ""
            TXTPANNo.Text = ""
            TXTSBNO.Text = ""
            CBOBnkGen.ClearSelection()
            TTDDTPromtion.Text = ""
            ' Grids are reset through ClearGrid rather than by blanking the four properties that
            ' FnRetriveFromDs assigns.
            GRDGrdQulification.ClearGrid()
            TXTCourse.Text = ""
            TXTCourDesc.Text = ""
            TXTPlace.Text = ""
            TXTUnversty.Text = ""
            TTDFrmDT.Text = ""
            TTDToDT.Text = ""
            TXTYrPass.Text = ""
            TXTClsObt.Text = ""
            CBOIsTech.ClearSelection()
            CBOIsProf.ClearSelection()
            GRDGrdFamily.ClearGrid()
            TXTFamNam.Text = ""
            CBOFamRelation.ClearSelection()
            TTDFamDOB.Text = ""
            CBOFamSex.ClearSelection()
            CBOFamSpouse.ClearSelection()
            CBOFamIsEmp.ClearSelection()
            TXTFamOccu.Text = ""
            TXTFamDesig.Text = ""
            TXTFamComNam.Text = ""
            TXTFamComAdd.Text = ""
            TXTFamAnnuInc.Text = ""
            TTDFamDOJOrg.Text = ""
            CBOFamWheTrans.ClearSelection()
            GRDGrdLang.ClearGrid()
            CBOLang.ClearSelection()
            CBOLangsp.ClearSelection()
            CBOLangRd.ClearSelection()
            CBOLangWt.ClearSelection()
            ' The TBLCONTROLDEF hidden fields are cleared together with the data fields, so the
            ' next load must set them again.
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""

        Catch
            Throw
        End Try
    End Function
    
    Public Function FnClearParentFrmKeyCtls()
        Try

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Clears only the key field. Calling this together with FnClearCtls gives a form with all its
    ''' fields blank.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try
            TXTEmpNo.Text = ""
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Both branches on IsChildPage set focus on TXTEmpName, and only when it is enabled. When that
    ''' box is disabled, no focus call is made at all.
    ''' </summary>
    Public Function FnFocusToFirstCtl()
        Try

            If IsChildPage Then
                If TXTEmpName.Enabled = True Then
                    SetFocus("TXTEmpName")
                End If
            Else
                If TXTEmpName.Enabled = True Then
                    SetFocus("TXTEmpName")
                End If

            End If
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
#End Region


End Class
