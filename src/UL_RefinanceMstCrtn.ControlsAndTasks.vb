' Moves the refinance form's data between the page's web controls and row 0 of four tables in the
' shared dataset dsFlds: SAM_tREFI, TBLCONTROL, TBLCONTROLDEF and TBLOMTASK. It also runs server
' round trips on that dataset. Each round trip copies the controls into dsFlds, stamps evDateTime,
' and serializes dsFlds to XML for objOMan. The returned XML is parsed back into dsFlds, and then
' FnExecuteTask turns the returned task names into a client startup script and server task calls.
' FnShowNonKeyFlds drives the enable, disable and focus helpers, so the page switches between key
' entry and detail editing.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports System.Xml
Imports System.Data.SqlDbType
Imports System.Math
Imports OMETABLEMGR_BS
Imports THEFORMSWEBGLOBAL_ASAX
Imports THEPLUGINSENGINE_BS
Imports TTClientWeb
Imports TTDateWeb
Imports TTconfiguration
Imports TTFinacle
Imports TTText
Imports TTWriter
Imports TTXMLEng
Partial Class UL_RefinanceMstCrtn
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Writes each control's current value into row 0 of the dataset tables: text boxes as strings,
    ''' and the GRDAPrdDet grid as four columns. The round-trip methods FnExecuteValues,
    ''' FnPrintValues and FnUIEventRtnFuncs call it first, so that the serialized dataset holds what
    ''' the user has entered.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            ' A table with no rows gets one empty row added, so Rows(0) below cannot fail on a
            ' fresh dataset. Columns this method never sets keep the new row's defaults.
            If dsFlds.Tables("SAM_tREFI").Rows.Count <= 0 Then
                Dim NewRowSAM_tREFI As DataRow
                NewRowSAM_tREFI = dsFlds.Tables("SAM_tREFI").NewRow()
                dsFlds.Tables("SAM_tREFI").Rows.Add(NewRowSAM_tREFI)
            End If
            With dsFlds.Tables("SAM_tREFI").Rows(0)
                .Item("DRefiID") = DTXTRefiID.Text.ToString()
                .Item("RefiID") = TXTRefiID.Text.ToString()
                .Item("DPrdId") = DTXTEAppliPrd.Text.ToString()
                .Item("RefiInsti") = TXTRefiInsti.Text.ToString()
                .Item("Mbl") = TXTMbl.Text.ToString()
                .Item("Addr1") = TXTAddr1.Text.ToString()
                .Item("Addr2") = TXTAddr2.Text.ToString()
                .Item("Addr3") = TXTAddr3.Text.ToString()
                .Item("ContPersn") = TXTContPersn.Text.ToString()
                .Item("Email") = TXTEmail.Text.ToString()
                .Item("TotDisb") = TXTTotDisb.Text.ToString()
                .Item("TotOutstng") = TXTTotOutstng.Text.ToString()
                .Item("EId") = TXTEId.Text.ToString()
                .Item("EAppliPrd") = TXTEAppliPrd.Text.ToString()
                ' The grid is kept as grid XML, totals XML, deleted rows and a record count.
                ' FnRetriveFromDs restores it by assigning the same four properties back.
                .Item("APrdDet_GrdXml") = GRDAPrdDet.GetGridXml
                .Item("APrdDet_TotXml") = GRDAPrdDet.GetTotXml
                .Item("APrdDet_DelRows") = GRDAPrdDet.GetDelRows
                .Item("APrdDet_GridRecCnt") = GRDAPrdDet.GetRecCnt()
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim NewRowCONTROL As DataRow
                NewRowCONTROL = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(NewRowCONTROL)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                ' OprBrID lives only in a hidden field, so it crosses postbacks in the page and
                ' reaches the server through TBLCONTROL.
                .Item("OprBrID") = HDNOprBrID.Value.ToString()
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim NewRowCONTROLDEF As DataRow
                NewRowCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(NewRowCONTROLDEF)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString()
                .Item("URL") = HDN_URL.Value.ToString()
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString()
            End With
            ' TBLOMTASK only gets its row guaranteed here. ProcClearOMTaskDS then works on dsFlds
            ' after that row exists.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim NewRowOMTASK As DataRow
                NewRowOMTASK = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(NewRowOMTASK)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch ex As Exception
            ' A bare Throw rethrows the caught exception with its original stack trace. Every
            ' method in this class uses the same pattern.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Does the reverse of FnAssignToDataset and is used to show dsFlds after it has been filled.
    ''' Status labels come from entity values through FnRtnColValue. Controls come from row 0 of
    ''' each table through FnChkDBNull, which takes the target type by name so that a DBNull column
    ''' can still be assigned.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            ' Guarantees a row before the With block, so a dataset that has not been filled shows
            ' up as blank controls instead of throwing.
            If dsFlds.Tables("SAM_tREFI").Rows.Count <= 0 Then
                Dim NewRowSAM_tREFI As DataRow
                NewRowSAM_tREFI = dsFlds.Tables("SAM_tREFI").NewRow()
                dsFlds.Tables("SAM_tREFI").Rows.Add(NewRowSAM_tREFI)
            End If
            With dsFlds.Tables("SAM_tREFI").Rows(0)
                DTXTRefiID.Text = FnChkDBNull(.Item("DRefiID"), "String")
                TXTRefiID.Text = FnChkDBNull(.Item("RefiID"), "String")
                DTXTEAppliPrd.Text = FnChkDBNull(.Item("DPrdId"), "String")
                TXTRefiInsti.Text = FnChkDBNull(.Item("RefiInsti"), "String")
                TXTAddr1.Text = FnChkDBNull(.Item("Addr1"), "String")
                TXTAddr2.Text = FnChkDBNull(.Item("Addr2"), "String")
                TXTAddr3.Text = FnChkDBNull(.Item("Addr3"), "String")
                TXTContPersn.Text = FnChkDBNull(.Item("ContPersn"), "String")
                TXTEmail.Text = FnChkDBNull(.Item("Email"), "String")
                TXTEId.Text = FnChkDBNull(.Item("EId"), "String")
                TXTTotDisb.Text = FnChkDBNull(.Item("TotDisb"), "String")
                TXTMbl.Text = FnChkDBNull(.Item("Mbl"), "String")
                GRDAPrdDet.GetGridXml = FnChkDBNull(.Item("APrdDet_GrdXml"), "String")
                GRDAPrdDet.GetTotXml = FnChkDBNull(.Item("APrdDet_TotXml"), "String")
                GRDAPrdDet.GetDelRows = FnChkDBNull(.Item("APrdDet_DelRows"), "String")
                ' Only the grid record count is read as "Int32". Every other column in this method
                ' is read as "String".
                GRDAPrdDet.GetRecCnt = FnChkDBNull(.Item("APrdDet_GridRecCnt"), "Int32")
                TXTTotOutstng.Text = FnChkDBNull(.Item("TotOutstng"), "String")
                TXTEAppliPrd.Text = FnChkDBNull(.Item("EAppliPrd"), "String")

            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim NewRowCONTROL As DataRow
                NewRowCONTROL = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(NewRowCONTROL)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim NewRowCONTROLDEF As DataRow
                NewRowCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(NewRowCONTROLDEF)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim NewRowOMTASK As DataRow
                NewRowOMTASK = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(NewRowOMTASK)
            End If
            ' FnGetOMTaskGroup receives dsFlds only after its TBLOMTASK row is guaranteed to
            ' exist, which mirrors the ProcClearOMTaskDS call in FnAssignToDataset.
            FnGetOMTaskGroup(dsFlds)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Called by FnShowNonKeyFlds in the same family as the other parent-form hooks. It takes no
    ''' action on any control here.
    ''' </summary>
    Public Function FnClearParentFrmCtls()
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Maps a stored flag to a control's Checked state. Exactly "Y" checks it, and any other value
    ''' unchecks it, including "", "y" or "N". Ctrl is a late-bound Object, so a control with no
    ''' Checked member fails at run time and the error is rethrown.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            If (CtrlValue = "Y") Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Resets the hidden fields and empties the grid but leaves the text boxes alone. The text
    ''' boxes are cleared by FnClearKeyCtls, and HDNOprBrID is cleared by neither method.
    ''' </summary>
    Public Function FnClearCtls()
        Try
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            GRDAPrdDet.ClearGrid()
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnClearParentFrmKeyCtls()
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks every text box that FnAssignToDataset reads, both the display copies prefixed DTXT
    ''' and the editable TXT boxes.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try
            DTXTRefiID.Text = ""
            TXTRefiID.Text = ""
            DTXTEAppliPrd.Text = ""
            TXTRefiInsti.Text = ""
            TXTAddr1.Text = ""
            TXTAddr2.Text = ""
            TXTAddr3.Text = ""
            TXTContPersn.Text = ""
            TXTEmail.Text = ""
            TXTContPersn.Text = ""
            TXTMbl.Text = ""
            TXTTotOutstng.Text = ""
            TXTEId.Text = ""
            TXTEAppliPrd.Text = ""
            TXTTotDisb.Text = ""
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' TXTRefiInsti gets focus when FnShowNonKeyFlds opens the non-key fields. SetFocus is given
    ''' the control ID as a string, so renaming the control also means changing this literal.
    ''' </summary>
    Public Function FnFocusToFirstCtl()
        Try
            SetFocus("TXTRefiInsti")
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' FnShowNonKeyFlds calls this parent-form hook with False on a child page and with
    ''' ShwNonKeyflds otherwise. It changes no control here.
    ''' </summary>
    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets the same Enabled value on every editable text box and on the grid. TXTRefiID and TXTEId
    ''' are also set by FnEnableKeyCtls, and FnShowNonKeyFlds calls that method afterwards with the
    ''' opposite flag. For example, with ShwNonKeyflds True, TXTRefiID is first enabled here and
    ''' then disabled there, so it ends up disabled.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            TXTRefiID.Enabled = Enabled
            TXTRefiInsti.Enabled = Enabled
            GRDAPrdDet.Enabled = Enabled
            TXTAddr2.Enabled = Enabled
            TXTAddr1.Enabled = Enabled
            TXTAddr3.Enabled = Enabled
            TXTEmail.Enabled = Enabled
            TXTContPersn.Enabled = Enabled
            TXTMbl.Enabled = Enabled
            TXTEId.Enabled = Enabled
            TXTEAppliPrd.Enabled = Enabled
            TXTTotDisb.Enabled = Enabled
            TXTTotOutstng.Enabled = Enabled

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Button-level hook in the same parent-form set. It touches no control here.
    ''' </summary>
    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Button enable hook for this page's own buttons. No button state is changed in it.
    ''' </summary>
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' RefiID and EId are the key fields. Because FnShowNonKeyFlds calls this method after
    ''' FnEnableCtls, its setting wins for these two boxes.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            TXTRefiID.Enabled = Enabled
            TXTEId.Enabled = Enabled
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The find button TTFTXTRefiID is an HTML control, so it uses Disabled, the inverse of
    ''' Enabled. Its look comes from the CSS class "find" or "finddisabled". The old Class attribute
    ''' is removed first so that only one class value remains on the element.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTRefiID.Disabled = Not Enabled
            TTFTXTRefiID.Attributes.Remove("Class")
            If Enabled Then
                TTFTXTRefiID.Attributes.Add("Class", "find")
            Else
                TTFTXTRefiID.Attributes.Add("Class", "finddisabled")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Sub-control hook that FnShowNonKeyFlds calls with ShwNonKeyflds. It changes no control here.
    ''' </summary>
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only when SetXml is True, copies the named column from row 0 of the named table into the
    ''' Hdnxml hidden field. The table must already hold a row, or Rows(0) throws and the error is
    ''' rethrown.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Resets the dataset rather than the controls. It creates any missing rows, as
    ''' FnAssignToDataset does, then sets the text columns to "" rather than DBNull, so a later
    ''' FnRetriveFromDs shows empty boxes. The four grid columns are left as they are.
    ''' </summary>
    Public Function FnClearDataset() As Object
        Try
            If dsFlds.Tables("SAM_tREFI").Rows.Count <= 0 Then
                Dim NewRowSAM_tREFI As DataRow
                NewRowSAM_tREFI = dsFlds.Tables("SAM_tREFI").NewRow()
                dsFlds.Tables("SAM_tREFI").Rows.Add(NewRowSAM_tREFI)
            End If
            With dsFlds.Tables("SAM_tREFI").Rows(0)
                .Item("DRefiID") = ""
                .Item("RefiID") = ""
                .Item("DPrdId") = ""
                .Item("RefiInsti") = ""
                .Item("Addr1") = ""
                .Item("Addr2") = ""
                .Item("Addr3") = ""
                .Item("ContPersn") = ""
                .Item("TotOutstng") = ""
                .Item("Email") = ""
                .Item("EId") = ""
                .Item("EAppliPrd") = ""
                .Item("Mbl") = ""
                .Item("TotDisb") = ""
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim NewRowCONTROL As DataRow
                NewRowCONTROL = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(NewRowCONTROL)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrID") = ""
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim NewRowCONTROLDEF As DataRow
                NewRowCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(NewRowCONTROLDEF)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim NewRowOMTASK As DataRow
                NewRowOMTASK = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(NewRowOMTASK)
            End If
            ' Task data is cleared through the same ProcClearOMTaskDS call used by
            ' FnAssignToDataset, after its row is guaranteed.
            ProcClearOMTaskDS(dsFlds)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Switches the page between key entry and detail editing. With ShwNonKeyflds True, non-key
    ''' fields open while the key boxes and find button are disabled; False does the reverse. Focus
    ''' moves to the first field of the open group unless IsSetFocus is False.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' On a child page every parent-form hook gets False, so the parent's controls stay
            ' disabled whichever mode this page is in.
            If IsChildPage Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not (ShwNonKeyflds))
                FnEnableParentFrmSubKeyCtls(Not (ShwNonKeyflds))
            End If
            ' The order of these calls matters: the key-field calls come after FnEnableCtls so
            ' that they have the final say on TXTRefiID and TXTEId.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not (ShwNonKeyflds))
            FnEnableSubKeyCtls(Not (ShwNonKeyflds))
            If IsSetFocus = True Then
                If ShwNonKeyflds = True Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function FnFocusToFirstKCtl()
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs one save round trip. The controls go into dsFlds and evDateTime is stamped, then dsFlds
    ''' is serialized and passed to FnSetToDB with blnAllowOverride. Element 1 of the reply is
    ''' parsed back into dsFlds and element 0 is returned. FnExecuteTask runs last, so it reads
    ''' evTaskName after the reply has been parsed.
    ''' </summary>
    Public Function FnExecuteValues()
        ' Declares indices 0 and 1. The array is replaced by the result of FnSetToDB, and only
        ' those two indices are read afterwards.
        Dim arrStPrcMsgInput(1) As String
        Try
            FnAssignToDataset()
            'Prepare streproc input
            FnChangeColValues _
            ("evDateTime", FnDateTimeStamp(DateFormat), False)
            arrStPrcMsgInput = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString( _
            ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrStPrcMsgInput(1), _
            ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = arrStPrcMsgInput(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Follows the same sequence as FnExecuteValues, from FnAssignToDataset through FnSetToDB to
    ''' FnExecuteTask, and returns element 0 of the reply.
    ''' </summary>
    Public Function FnPrintValues()
        Dim arrStPrcMsgInput(1) As String
        Try
            FnAssignToDataset()
            'Prepare streproc input
            FnChangeColValues _
            ("evDateTime", FnDateTimeStamp(DateFormat), False)
            arrStPrcMsgInput = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString( _
            ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrStPrcMsgInput(1), _
            ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = arrStPrcMsgInput(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Round trip for a single UI event. CtlName and EventName go to FnCallFrmUIEvent together with
    ''' the serialized dsFlds, the reply is parsed back into dsFlds, and element 0 is returned as a
    ''' String.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Dim arrStPrcMsgInput() As String
        Try
            FnAssignToDataset()
            FnChangeColValues _
            ("evDateTime", FnDateTimeStamp(DateFormat), False)
            arrStPrcMsgInput = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString( _
            ColnEntVar, dsFlds, STRERRMSG), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrStPrcMsgInput(1), _
            ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = arrStPrcMsgInput(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Unlike the other round trips, this does not call FnAssignToDataset first. FnInitPage
    ''' therefore receives dsFlds as it stands, not the current control values.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Dim arrStPrcMsgInput() As String
        Try
            FnChangeColValues _
            ("evDateTime", FnDateTimeStamp(DateFormat), False)
            arrStPrcMsgInput = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString( _
            ColnEntVar, dsFlds, STRERRMSG), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrStPrcMsgInput(1), _
            ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = arrStPrcMsgInput(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Splits a pipe-separated task list. When FnName is given, it builds one JavaScript call per
    ''' task: "A|B" with "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');". When
    ''' FnName is "", it passes each name to FnExeCuteServerTasks and builds no string.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim strarr() As String
            Dim i, intHigh As Integer
            strarr = Split(Value, "|")
            intHigh = strarr.Length - 1
            For i = 0 To intHigh
                If FnName <> "" Then
                    ' The function result starts as Nothing, and VB string concatenation treats
                    ' that as "", so the first call is appended without a leading separator.
                    FnSplitTaskGrp += FnName & "('" & strarr(i) & "');"
                Else
                    FnExeCuteServerTasks(strarr(i))
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads the task list from evTaskName and keeps it in ViewState. When the list is non-empty,
    ''' it registers a startup script that calls FnExecuteTasks once per task, then runs the same
    ''' tasks on the server and calls AsgnEntColintoStorage. An empty evTaskName does nothing.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If ViewState("ScrTaskName") <> "" Then
                Dim StrScript As String
                StrScript = "<SCRIPT language='javascript'>" & _
                FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' The script key depends on IsFromPB. ASP.NET registers only the first script for
                ' a given key in a request, so separate keys let both paths emit a script in one
                ' request.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", StrScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrScript)
                End If
                ' The second pass with an empty function name sends each task to
                ' FnExeCuteServerTasks instead of building script text.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    'This function prepares the xml that will be used for Multilingual Captions

    Public Function FnXMLforCaption() As String
        ' Returns a fixed DETAIL document with one Table element per control, each pairing a
        ' PageCtlName with the PageCtlCaption to show for it.
        Try
            FnXMLforCaption _
            = "<DETAIL>" & _
                "  <Table>" & _
                    "    <PageCtlName>RefiInsti</PageCtlName>" & _
                    "    <PageCtlCaption>Account ID</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                    "    <PageCtlName>BrID</PageCtlName>" & _
                    "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                    "    <PageCtlName>Purpose</PageCtlName>" & _
                    "    <PageCtlCaption>Purpose</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                    "    <PageCtlName>OprBrID</PageCtlName>" & _
                    "    <PageCtlCaption>OprBrID</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                    "    <PageCtlName>PGCaption</PageCtlName>" & _
                    "    <PageCtlCaption>Post Dated Cheque Details</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                    "    <PageCtlName>RefiID</PageCtlName>" & _
                    "    <PageCtlCaption>Product ID</PageCtlCaption>" & _
                "  </Table>" & _
                 " <Table>" & _
                    "    <PageCtlName>Addr1</PageCtlName>" & _
                    "    <PageCtlCaption>Sanction Amount</PageCtlCaption>" & _
                "  </Table>" & _
               "<Table>" & _
                    "    <PageCtlName>Addr2</PageCtlName>" & _
                    "    <PageCtlCaption>Loan Amount</PageCtlCaption>" & _
                "  </Table>" & _
               "<Table>" & _
                    "    <PageCtlName>RevAddr2</PageCtlName>" & _
                    "    <PageCtlCaption>Revised Loan Amount</PageCtlCaption>" & _
                "  </Table>" & _
               "<Table>" & _
                    "    <PageCtlName>ContPersn</PageCtlName>" & _
                    "    <PageCtlCaption>Revised EMI</PageCtlCaption>" & _
                "  </Table>" & _
               "<Table>" & _
                    "    <PageCtlName>RevTenr</PageCtlName>" & _
                    "    <PageCtlCaption>Revised Tenure</PageCtlCaption>" & _
                "  </Table>" & _
                 " <Table>" & _
                    "    <PageCtlName>Email</PageCtlName>" & _
                    "    <PageCtlCaption>Revised Mbl</PageCtlCaption>" & _
                "  </Table>" & _
                 " <Table>" & _
                    "    <PageCtlName>ExROI</PageCtlName>" & _
                    "    <PageCtlCaption>Existing Mbl</PageCtlCaption>" & _
                "  </Table>" & _
                 " <Table>" & _
                    "    <PageCtlName>ExTenr</PageCtlName>" & _
                    "    <PageCtlCaption>Existing Tenure</PageCtlCaption>" & _
                "  </Table>" & _
               "<Table>" & _
                    "    <PageCtlName>ExEMI</PageCtlName>" & _
                    "    <PageCtlCaption>Existing EMI</PageCtlCaption>" & _
                "  </Table>" & _
            " </DETAIL>"
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' FnSplitTaskGrp calls this once for each task name when it is given no script function name.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function

End Class
