' Manages the UL_CDSCRecon page's controls and the round trip of its field dataset dsFlds through
' objOMan. FnShowNonKeyFlds switches the page between key-entry mode, where the branch ID box and
' its finder are enabled, and detail mode, by calling the paired enable helpers and then moving
' focus. FnClearCtls and FnClearDataset reset the hidden fields and the first row of each dataset
' table. FnExecuteValues, FnPrintValues, FnUIEventRtnFuncs and FnPageInitFuncs each stamp
' evDateTime, send dsFlds as XML, load the XML reply back into dsFlds and end with FnExecuteTask,
' which turns the task names in evTaskName into browser script and server-side task runs.
Imports WELNONO.OM_CustInfo
Imports WELNONOFRW.FRW.TTXMLMessage
Imports System.Data

Partial Public Class UL_CDSCRecon
    Inherits System.Web.UI.Page

    'Shared Variable Declaration
    'BS / MS object Variable Declaration

    Public Function FnClearCtls()
        ' Resets each hidden field listed here to an empty string; visible entry controls are not
        ' touched by this method.
        Try
            'To be handled while Append/Modify/Delete Mode

            'Macro generated code Checksum
            HDNCheckSum.Value = ""
            'Macro generated code Serial Number
            HDNSNo.Value = ""

            HDNMnuID.Value = ""
            HDNScrMVal.Value = ""

            HDNAddressHdn.Value = ""
            HDNAddressRdOnly.Value = ""

            HDNImageHdn.Value = ""
            HDNNewCusID.Value = ""
            HDNAutoNum.Value = ""
            HDNShrType.Value = ""
            HDNConstypeHdn.Value = ""

            'Page Level Controls

            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""

        Catch
            ' A bare Throw rethrows the caught exception with its original stack trace, so every
            ' method in this class that uses this pattern passes its errors straight to the
            ' caller.
            Throw
        End Try
    End Function
    Public Function FnClearParentFrmKeyCtls()
        Try

        Catch
            Throw
        End Try
    End Function
    Public Function FnClearKeyCtls()
        Try


        Catch
            Throw
        End Try
    End Function
    Public Function FnFocusToFirstCtl()
        Try

            If IsChildPage Then
            Else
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
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function


    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            ' The branch ID box is the key control here; FnShowNonKeyFlds passes Not
            ' ShwNonKeyflds, so the box is editable only in key-entry mode.
            TXTBrId.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            ' This control exposes Disabled rather than Enabled, so the flag is inverted, and its
            ' CSS class is switched between find and finddisabled to match.
            TTFTXTBrId.Disabled = Not Enabled

            ' Removing the attribute first ensures it ends up holding exactly one of the two class
            ' names, whatever it held before.
            TTFTXTBrId.Attributes.Remove("Class")

            If Enabled Then
                TTFTXTBrId.Attributes.Add("Class", "find")
            Else
                TTFTXTBrId.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            ' Only the set direction does anything: it copies column CtlName of the first row of
            ' TableName into Hdnxml. With SetXml False, nothing changes. An empty table makes
            ' Rows(0) throw, and a DBNull value makes CStr throw.
            If SetXml Then
                Hdnxml.Value = CStr(dsFlds.Tables(TableName).Rows(0).Item(CtlName))

            End If
        Catch
            Throw
        End Try
    End Function


    Public Function FnClearDataset()
        Try

            'MemDs load
            If (dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0) Then

                ' Each table gets a blank row before Rows(0) is used, because indexing an empty
                ' row collection throws. Only this first row is reset, and any later rows are left
                ' as they are.
                Dim drCUS_tCusMst As DataRow
                drCUS_tCusMst = dsFlds.Tables("CUS_tCusMst").NewRow
                dsFlds.Tables("CUS_tCusMst").Rows.Add(drCUS_tCusMst)

            End If

            ' Text columns are blanked with "" rather than DBNull, so later CStr reads such as the
            ' one in FnGetOrSetAddDet yield an empty string. YrsinService is numeric and gets 0
            ' instead.
            With dsFlds.Tables("CUS_tCusMst").Rows(0)

                .Item("DBrId") = ""
                .Item("BrId") = ""

                .Item("DCusID") = ""
                .Item("CusID") = ""


                .Item("TitleShrtDescr") = ""
                .Item("Initial") = ""


                .Item("MemLName") = ""

                .Item("DConstCode") = ""
                .Item("ConstCode") = ""

                .Item("DOB") = ""
                .Item("ExemptedFrom") = ""
                .Item("ExemptedTo") = ""

                .Item("Gender") = ""

                .Item("CheckSum") = ""
                .Item("SNo") = ""

                .Item("GradeLevel") = ""

                .Item("CustomerType") = ""

                .Item("DIntroBrID") = ""
                .Item("IntroBrID") = ""
                .Item("DIntroducerID") = ""
                .Item("IntroducerID") = ""

                .Item("GSTFlag") = ""


                .Item("RelatedPar") = ""

                .Item("IncTaxReq") = ""
                .Item("Discount") = ""

                .Item("GSTNo") = ""

                .Item("PanNo") = ""

                .Item("Education") = ""


                .Item("Occupation") = ""

                .Item("Proffession") = ""
                .Item("EmployedIn") = ""
                .Item("Grade") = ""

                .Item("YrsinService") = 0

                .Item("EmployersName") = ""
                .Item("AnnualIncome") = ""
                .Item("Headofthefamily") = ""
                .Item("WhetherStaff") = ""

                .Item("DEmpId") = ""
                .Item("EmpId") = ""

                .Item("MaritalStatus") = ""
                .Item("SurType") = ""
                .Item("MemFatHusLName") = ""

                .Item("Remarks") = ""

            End With
            If (dsFlds.Tables("TBLCONTROL").Rows.Count <= 0) Then

                Dim drTBLCONTROL As DataRow
                drTBLCONTROL = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drTBLCONTROL)

            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)

                .Item("Address") = ""
                .Item("BusnsDate") = ""
                .Item("MnuID") = ""
                .Item("ScrMVal") = ""
                .Item("OprBrId") = ""

                .Item("AddressRdOnly") = ""

                .Item("ImageHdn") = ""
                .Item("NewCusID") = ""
                .Item("AutoNum") = ""
                .Item("AcctCharge") = ""
                .Item("ShrType") = ""
                .Item("ConstypeHdn") = ""
            End With

            If (dsFlds.Tables("CUS_tShrAcctMst").Rows.Count <= 0) Then

                Dim drCUS_tShrAcctMst As DataRow
                drCUS_tShrAcctMst = dsFlds.Tables("CUS_tShrAcctMst").NewRow
                dsFlds.Tables("CUS_tShrAcctMst").Rows.Add(drCUS_tShrAcctMst)

            End If

            With dsFlds.Tables("CUS_tShrAcctMst").Rows(0)

                .Item("AltID") = ""
                .Item("DPrdID") = ""
                .Item("PrdID") = ""
                .Item("AcctID") = ""
                .Item("WhetherRepatriate") = ""
                .Item("RepatriateCountry") = ""
                .Item("DtOfLeaving") = ""
                .Item("DtOfLandingIndia") = ""
                .Item("PlaceOfLanding") = ""
                .Item("AcctCyID") = ""
                .Item("DConstituent") = ""
                .Item("Constituent") = ""
            End With

            'Auxillary Custmer Details table loading
            If (dsFlds.Tables("CUS_tAcctCharges").Rows.Count <= 0) Then

                Dim drCUS_tAcctCharges As DataRow
                drCUS_tAcctCharges = dsFlds.Tables("CUS_tAcctCharges").NewRow
                dsFlds.Tables("CUS_tAcctCharges").Rows.Add(drCUS_tAcctCharges)

            End If

            With dsFlds.Tables("CUS_tAcctCharges").Rows(0)

                .Item("ChargeId") = ""

            End With
            If (dsFlds.Tables("CUS_tMemTypes").Rows.Count <= 0) Then

                Dim drCUS_tMemTypes As DataRow
                drCUS_tMemTypes = dsFlds.Tables("CUS_tMemTypes").NewRow
                dsFlds.Tables("CUS_tMemTypes").Rows.Add(drCUS_tMemTypes)

            End If

            With dsFlds.Tables("CUS_tMemTypes").Rows(0)

                ' The four Description_ columns are reset together: the three text columns to ""
                ' and the record count to 0, keeping count and XML consistent.
                .Item("Description_GrdXml") = ""
                .Item("Description_TotXml") = ""
                .Item("Description_DelRows") = ""
                .Item("Description_GridRecCnt") = 0
            End With

            'Auxillary Customer IDproof table loading
            If (dsFlds.Tables("CUS_tMemSubmittedId").Rows.Count <= 0) Then

                Dim drCUS_tMemSubmittedId As DataRow
                drCUS_tMemSubmittedId = dsFlds.Tables("CUS_tMemSubmittedId").NewRow
                dsFlds.Tables("CUS_tMemSubmittedId").Rows.Add(drCUS_tMemSubmittedId)

            End If

            With dsFlds.Tables("CUS_tMemSubmittedId").Rows(0)

                .Item("DIdShrtDescr") = ""
                .Item("IdShrtDescr") = ""
                .Item("IdNo") = ""
            End With

            If (dsFlds.Tables("CUS_tGeneral").Rows.Count <= 0) Then

                Dim drCUS_tGeneral As DataRow
                drCUS_tGeneral = dsFlds.Tables("CUS_tGeneral").NewRow
                dsFlds.Tables("CUS_tGeneral").Rows.Add(drCUS_tGeneral)

            End If

            With dsFlds.Tables("CUS_tGeneral").Rows(0)

                .Item("Detail_GrdXml") = ""
                .Item("Detail_TotXml") = ""
                .Item("Detail_DelRows") = ""
                ' The Detail_ set mirrors the Description_ set above: three text columns blanked
                ' and the record count set to 0.
                .Item("Detail_GridRecCnt") = 0
            End With

            If (dsFlds.Tables("CUS_tDependentDetl").Rows.Count <= 0) Then

                Dim drCUS_tDependentDetl As DataRow
                drCUS_tDependentDetl = dsFlds.Tables("CUS_tDependentDetl").NewRow
                dsFlds.Tables("CUS_tDependentDetl").Rows.Add(drCUS_tDependentDetl)

            End If

            'Depd_title
            With dsFlds.Tables("CUS_tDependentDetl").Rows(0)

                .Item("Title") = ""
                .Item("Initial_CUS_tDependentDetl") = ""
                .Item("DepndLName") = ""
                .Item("DepndReln") = ""
                .Item("DepndDOB") = ""
            End With

            If (dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0) Then

                Dim drTBLCONTROLDEF As DataRow
                drTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drTBLCONTROLDEF)

            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)

                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""

            End With

            If (dsFlds.Tables("TBLOMTASK").Rows.Count <= 0) Then

                ' No TBLOMTASK columns are set here; after its first row is ensured, the whole
                ' dataset is handed to ProcClearOMTaskDS.
                Dim drTBLOMTASK As DataRow
                drTBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drTBLOMTASK)

            End If

            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' On a child page the parent frame's controls are all disabled whatever the mode, so
            ' only this page's own controls change. On a top-level page the parent frame follows
            ' the same mode as the page.
            If IsChildPage Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
                FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)
            End If
            ' Non-key and key controls always get opposite flags. For example, ShwNonKeyflds True
            ' disables TXTBrId and gives the finder the finddisabled class, while False re-enables
            ' both.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)

            ' Focus goes to the group that was just enabled: the first detail control in detail
            ' mode, or the branch ID box in key mode.
            If IsSetFocus Then
                If ShwNonKeyflds Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    
    Public Function FnFocusToFirstKCtl()
        Try

            ' Both branches do the same thing. The Enabled check stops focus from being set on the
            ' box while it is disabled in detail mode.
            If IsChildPage Then
                If TXTBrId.Enabled Then SetFocus("TXTBrId")
            Else
                If TXTBrId.Enabled Then SetFocus("TXTBrId")

            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnExecuteValues()
        Try
            ' The same sequence is used by FnPrintValues and FnUIEventRtnFuncs. The dataset is
            ' refreshed first, then stamped with the current time, serialised to XML and sent to
            ' FnSetToDB.
            FnAssignToDataset()
            Dim ValArray() As String

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' The reply is a string array: element 0 is this method's return value and element 1
            ' is XML that holds the updated dataset.
            ValArray = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            'Remove the dataset from Xml and Put it in dataset using function
            objXmlMsg.FuncGetXMLString(ValArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = ValArray(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnPrintValues()
        Try
            FnAssignToDataset()
            Dim ValArray() As String

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ValArray = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            'Remove the dataset from Xml and Put it in dataset using function
            objXmlMsg.FuncGetXMLString(ValArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = ValArray(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function


    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            Dim ValArray() As String

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ValArray = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            'Remove the dataset from Xml and Put it in dataset using function
            objXmlMsg.FuncGetXMLString(ValArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = ValArray(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnPageInitFuncs() As String
        Try
            Dim ValArray() As String
            ' Unlike the other round-trip methods, this one does not call FnAssignToDataset first,
            ' so dsFlds is sent as it currently stands.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ValArray = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ''Remove the dataset from Xml and Put it in dataset using function
            objXmlMsg.FuncGetXMLString(ValArray(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = ValArray(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Dim StrTaskName() As String
        Dim i, IntCnt As Int32
        Try
            Dim StrScr As String
            ' The task list is pipe-separated. For example, "A|B" with FnName "FnExecuteTasks"
            ' returns "FnExecuteTasks('A');FnExecuteTasks('B');".
            StrTaskName = Split(Value, "|")
            IntCnt = StrTaskName.Length - 1
            For i = 0 To IntCnt
                ' With an empty FnName, no script is built: each task is run on the server through
                ' FnExeCuteServerTasks, and the return value stays Nothing.
                If Not FnName = "" Then
                    StrScr = StrScr + FnName + "('" + StrTaskName(i) + "');"
                Else
                    FnExeCuteServerTasks(StrTaskName(i))
                End If
            Next
            Return StrScr
        Catch
            Throw
        End Try
    End Function
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Dim StrScr As String
            ' The task names are kept in ViewState and come from the evTaskName column. An empty
            ' value skips script registration, server tasks and AsgnEntColintoStorage.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")

            If ViewState("ScrTaskName") <> "" Then
                StrScr = "<SCRIPT language='javascript'>" + FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") + "</SCRIPT>"
                If Not IsFromPB Then
                    ' Page.RegisterStartupScript ignores a second registration under a key already
                    ' used. The separate keys let a postback-driven call and a normal call each
                    ' place their script in the same response.
                    RegisterStartupScript("ExecuteTask", StrScr)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrScr)
                End If
                ' The same task list is then run on the server through FnSplitTaskGrp with an
                ' empty function name. The server tasks run during this request, while the script
                ' above runs in the browser after the page loads.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If

        Catch
            Throw
        End Try
    End Function

End Class
