' Code-behind for a customer-master page: it passes key fields through the ASP.NET session, builds
' the dataset of fields the page works with, and runs the save, fetch and delete calls.
' ProcAsgnKeyFldValToSes writes a separator-joined string under the page id plus "CALLED".
' ProcRetKeyFldValFrmSes reads the same layout: element 2 chooses the toolbar mode, and elements 3
' to 5 fill the branch, customer and PAN boxes. FnInitDataset creates dsFlds. Each record method
' then runs the same steps: FnAssignToDataset, stamp evDateTime, build the request through
' objXmlMsg, call objOMan, feed element 1 of the reply back through objXmlMsg, return element 0,
' then FnExecuteTask(False).
Imports System.Data
Imports DAL_CustInfo.DAL_CustInfo
Imports TTDateWeb.DateTextbox
Imports WELNONOFRW.FRW

Partial Public Class UL_CustomerMaster_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Fourth argument to every FuncGetXMLString call in this class.
    ''' </summary>
    Dim StrRtnErrMsg As String
    ''' <summary>
    ''' Fifth argument to every FuncGetXMLString call in this class.
    ''' </summary>
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Built from scratch by FnInitDataset and passed to both the request and the reply XML calls
    ''' of each record method.
    ''' </summary>
    Dim dsFlds As DataSet
    ''' <summary>
    ''' Passed with dsFlds to FuncSetXMLString and FuncGetXMLString. It is not assigned anywhere in
    ''' this class.
    ''' </summary>
    Dim ColnEntVar() As Collection
    ''' <summary>
    ''' Only compared against "V" in FnRetSessionVar, where "V" overrides the session action. It is
    ''' not assigned in this class.
    ''' </summary>
    Dim StrScrType As String

    ''' <summary>
    ''' Reads the layout written by ProcAsgnKeyFldValToSes. For six elements [pg, E, N, 001, C7,
    ''' P9], the boxes get 001, C7 and P9, and "N" goes to both ToolTxt and FnToolbarActions.
    ''' </summary>
    Public Function ProcRetKeyFldValFrmSes(ByVal KeyWords As String) As Object
        Dim intLoop As Integer
        Dim intUpper As Integer
        Dim ArrKeyVal() As String
        Try
            ' Separators inside a key value are not escaped, so such a value would shift every
            ' later index.
            ArrKeyVal = Split(KeyWords, StrSeperator)
            intUpper = ArrKeyVal.Length - 1
            ' With fewer than four elements the loop body never runs. Elements past index 5 are
            ' ignored. A box whose index is missing keeps its current text rather than being
            ' cleared. For example, five elements set BrId and CusID but leave PanNo unchanged.
            For intLoop = 3 To intUpper
                Select Case intLoop
                    Case 3
                        TXTBrId.Text = ArrKeyVal(3).ToString()
                    Case 4
                        TXTCusID.Text = ArrKeyVal(4).ToString()
                    Case 5
                        TXTPanNo.Text = ArrKeyVal(5).ToString()
                End Select
            Next
            If ArrKeyVal.Length > 2 Then
                Select Case ArrKeyVal(2)
                    ' "C" is stored in ToolTxt unchanged, but the toolbar is driven with "M", so
                    ' ToolTxt and the applied mode differ on this path.
                    Case "C"
                        ToolTxt.Value = ArrKeyVal(2)
                        FnToolbarActions("M", True)
                    ' An empty mode element, as in [pg, E, , 001], falls back to "Z" for both
                    ' ToolTxt and the toolbar.
                    Case ""
                        ToolTxt.Value = "Z"
                        FnToolbarActions("Z", True)
                    Case Else
                        ToolTxt.Value = ArrKeyVal(2)
                        FnToolbarActions(ToolTxt.Value, True)
                End Select
            Else
                ' A string with fewer than two separators sets "Z" in ToolTxt only. FnToolbarActions is not
                ' called on this path.
                ToolTxt.Value = "Z"
            End If
        Catch ex As Exception
            ' A bare Throw rethrows with the original stack trace, so the Try adds no handling.
            ' The same holds for every Catch in this class.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Saves the three key boxes to session. It then derives ParentPgAction from the first
    ''' character of the operation tag, which FnRetSessionVar later reads back.
    ''' </summary>
    Public Function FnAsgnSessionVar() As Object
        Try
            Session("BrId") = TXTBrId.Text.ToString()
            Session("CusID") = TXTCusID.Text.ToString()
            Session("PanNo") = TXTPanNo.Text.ToString()
            ' A tag held in ViewState takes precedence over the evOprtnTag column value.
            If Me.ViewState("OprtnTagTemp") <> Nothing Then
                ' A tag starting with "G" is recorded as "N". Any other tag keeps its first
                ' character, so "MX" gives "M".
                If Left(CStr(Me.ViewState("OprtnTagTemp")), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(CStr(Me.ViewState("OprtnTagTemp")), 1)
                End If
            Else
                ' Same mapping as above, applied to the column value when ViewState holds no tag.
                If Left(FnRtnColValue("evOprtnTag"), 1) = "G" Then
                    Session("ParentPgAction") = "N"
                Else
                    Session("ParentPgAction") = Left(FnRtnColValue("evOprtnTag"), 1)
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Inverse of FnAsgnSessionVar. It restores the action into ToolTxt and the evOprtnTag column.
    ''' </summary>
    Public Function FnRetSessionVar() As Object
        Try
            ' Screen type "V" forces "V" regardless of what the session holds.
            If StrScrType = "V" Then
                ToolTxt.Value = "V"
            Else
                ToolTxt.Value = CStr(Session("ParentPgAction"))
            End If
            ' The column is changed before FnAssignToDataset runs, so that step sees the restored
            ' tag.
            FnChangeColValues("evOprtnTag", ToolTxt.Value, False)
            FnAssignToDataset()
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sends the page's values to FnSetToDB and returns element 0 of its reply. Element 1 is handed
    ''' back to FuncGetXMLString with the same collections, dataset, error text and schema.
    ''' </summary>
    Public Function FnSaveValues() As Object
        Dim ObjRtnVal As Object
        Dim ArrRtnVal() As String
        Try
            FnAssignToDataset()
            ' The stamp is the date in Global_asax.DateFormat, two spaces, then the TimeSpan text,
            ' for example "14:05:09.1234567". Now is read once for both.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Unlike the fetch and delete calls, the override flag is passed here as its string
            ' form via CStr.
            ArrRtnVal = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CStr(blnAllowOverride))
            ' This reads ArrRtnVal(1), so FnSetToDB must return at least two elements, or an
            ' IndexOutOfRangeException propagates before FnExecuteTask runs.
            objXmlMsg.FuncGetXMLString(ArrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ObjRtnVal = ArrRtnVal(0)
            ' Runs only when every earlier step succeeded, because any exception leaves the method
            ' first.
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
        Return ObjRtnVal
    End Function

    ''' <summary>
    ''' Fetch through FnFetchFrmDB, following the same steps as FnSaveValues. Element 0 of the reply
    ''' is returned as a string.
    ''' </summary>
    Public Function FnRetValues() As String
        Dim StrRtnVal As String
        Dim ArrRtnVal() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ArrRtnVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            StrRtnVal = ArrRtnVal(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
        Return StrRtnVal
    End Function

    ''' <summary>
    ''' The body matches FnRetValues line for line, so any difference in result comes from state
    ''' already set on the page before the call.
    ''' </summary>
    Public Function FnGetUnauthorised() As String
        Dim StrRtnVal As String
        Dim ArrRtnVal() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ArrRtnVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            StrRtnVal = ArrRtnVal(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
        Return StrRtnVal
    End Function

    ''' <summary>
    ''' The body matches FnRetValues line for line. Any difference comes from page state at call
    ''' time.
    ''' </summary>
    Public Function FnGetHistoryValues() As String
        Dim StrRtnVal As String
        Dim ArrRtnVal() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ArrRtnVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            StrRtnVal = ArrRtnVal(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
        Return StrRtnVal
    End Function

    ''' <summary>
    ''' The body matches FnRetValues line for line. Any difference comes from page state at call
    ''' time.
    ''' </summary>
    Public Function FnGetDraftValues() As String
        Dim StrRtnVal As String
        Dim ArrRtnVal() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ArrRtnVal = objOMan.FnFetchFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            StrRtnVal = ArrRtnVal(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
        Return StrRtnVal
    End Function

    ''' <summary>
    ''' Same steps as the fetch methods, but the request goes to FnDeleteFrmDB.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Dim StrRtnVal As String
        Dim ArrRtnVal() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ArrRtnVal = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(ArrRtnVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            StrRtnVal = ArrRtnVal(0)
            FnExecuteTask(False)
        Catch ex As Exception
            Throw
        End Try
        Return StrRtnVal
    End Function

    ''' <summary>
    ''' Writes the layout that ProcRetKeyFldValFrmSes parses: page id, "E", parent toolbar action,
    ''' then the branch, customer and PAN values. The key is the page id from FnRetPageHdnVal plus
    ''' "CALLED". For page id P7 the value is P7, E, the action, 001, C7, P9, joined by
    ''' StrSeperator.
    ''' </summary>
    Public Function ProcAsgnKeyFldValToSes() As Object
        Try
            Dim StrPgId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' This assignment replaces any earlier value under the key. The later lines append to
            ' it.
            Session(StrPgId & "CALLED") = StrPgId & StrSeperator
            Session(StrPgId & "CALLED") += "E" & StrSeperator
            ' The action comes from the session key for this page id plus "PrntTlBarAXN" and lands
            ' at index 2, the slot ProcRetKeyFldValFrmSes uses to pick the toolbar mode.
            Session(StrPgId & "CALLED") += Session(StrPgId & "PrntTlBarAXN") + StrSeperator
            Session(StrPgId & "CALLED") += TXTBrId.Text.ToString() & StrSeperator
            Session(StrPgId & "CALLED") += TXTCusID.Text.ToString() & StrSeperator
            ' No separator follows the last value, so the string splits into exactly six elements.
            Session(StrPgId & "CALLED") += TXTPanNo.Text.ToString()
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds dsFlds as a new dataset named "DETAIL" with ten tables. Each table has exactly one
    ''' row, and a repeat call discards any values held before.
    ''' </summary>
    Public Function FnInitDataset() As Object
        Dim dcCol As DataColumnCollection
        Dim drRow As DataRow
        Try
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"

            dsFlds.Tables.Add("CUS_tCusMst")
            ' The row is added before the columns. Columns added to a table that already has rows
            ' give those rows DBNull, so every field starts as DBNull.
            drRow = dsFlds.Tables("CUS_tCusMst").NewRow()
            dsFlds.Tables("CUS_tCusMst").Rows.Add(drRow)
            dcCol = dsFlds.Tables("CUS_tCusMst").Columns
            With dcCol
                .Add("DBrId", System.Type.GetType("System.String"))
                .Add("BrId", System.Type.GetType("System.String"))
                .Add("DCusID", System.Type.GetType("System.String"))
                .Add("CusID", System.Type.GetType("System.String"))
                .Add("TitleShrtDescr", System.Type.GetType("System.String"))
                .Add("Initial", System.Type.GetType("System.String"))
                .Add("MemLName", System.Type.GetType("System.String"))
                .Add("DConstCode", System.Type.GetType("System.String"))
                .Add("ConstCode", System.Type.GetType("System.String"))
                .Add("DOB", System.Type.GetType("System.String"))
                .Add("ExemptedFrom", System.Type.GetType("System.String"))
                .Add("ExemptedTo", System.Type.GetType("System.String"))
                .Add("Gender", System.Type.GetType("System.String"))
                .Add("CheckSum", System.Type.GetType("System.String"))
                .Add("SNo", System.Type.GetType("System.String"))
                .Add("GradeLevel", System.Type.GetType("System.String"))
                .Add("CustomerType", System.Type.GetType("System.String"))
                .Add("DIntroBrID", System.Type.GetType("System.String"))
                .Add("IntroBrID", System.Type.GetType("System.String"))
                .Add("DIntroducerID", System.Type.GetType("System.String"))
                .Add("IntroducerID", System.Type.GetType("System.String"))
                .Add("GSTFlag", System.Type.GetType("System.String"))
                .Add("RelatedPar", System.Type.GetType("System.String"))
                .Add("IncTaxReq", System.Type.GetType("System.String"))
                .Add("Discount", System.Type.GetType("System.String"))
                .Add("GSTNo", System.Type.GetType("System.String"))
                .Add("PanNo", System.Type.GetType("System.String"))
                .Add("Education", System.Type.GetType("System.String"))
                .Add("Occupation", System.Type.GetType("System.String"))
                .Add("Proffession", System.Type.GetType("System.String"))
                .Add("EmployedIn", System.Type.GetType("System.String"))
                .Add("Grade", System.Type.GetType("System.String"))
                ' The only Double column in this dataset. The two grid-count columns below are
                ' Int32, and everything else is String.
                .Add("YrsinService", System.Type.GetType("System.Double"))
                .Add("EmployersName", System.Type.GetType("System.String"))
                .Add("AnnualIncome", System.Type.GetType("System.String"))
                .Add("Headofthefamily", System.Type.GetType("System.String"))
                .Add("WhetherStaff", System.Type.GetType("System.String"))
                .Add("DEmpId", System.Type.GetType("System.String"))
                .Add("EmpId", System.Type.GetType("System.String"))
                .Add("MaritalStatus", System.Type.GetType("System.String"))
                .Add("SurType", System.Type.GetType("System.String"))
                .Add("MemFatHusLName", System.Type.GetType("System.String"))
                .Add("Remarks", System.Type.GetType("System.String"))
            End With

            ' Unlike the other tables, this name carries no CUS_ prefix.
            dsFlds.Tables.Add("TBLCONTROL")
            drRow = dsFlds.Tables("TBLCONTROL").NewRow()
            dsFlds.Tables("TBLCONTROL").Rows.Add(drRow)
            dcCol = dsFlds.Tables("TBLCONTROL").Columns
            With dcCol
                .Add("Address", System.Type.GetType("System.String"))
                .Add("BusnsDate", System.Type.GetType("System.String"))
                .Add("MnuID", System.Type.GetType("System.String"))
                .Add("ScrMVal", System.Type.GetType("System.String"))
                .Add("OprBrId", System.Type.GetType("System.String"))
                .Add("AddressRdOnly", System.Type.GetType("System.String"))
                .Add("ImageHdn", System.Type.GetType("System.String"))
                .Add("NewCusID", System.Type.GetType("System.String"))
                .Add("AutoNum", System.Type.GetType("System.String"))
                .Add("AcctCharge", System.Type.GetType("System.String"))
                .Add("ShrType", System.Type.GetType("System.String"))
                .Add("ConstypeHdn", System.Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("CUS_tShrAcctMst")
            drRow = dsFlds.Tables("CUS_tShrAcctMst").NewRow()
            dsFlds.Tables("CUS_tShrAcctMst").Rows.Add(drRow)
            dcCol = dsFlds.Tables("CUS_tShrAcctMst").Columns
            With dcCol
                .Add("AltID", System.Type.GetType("System.String"))
                .Add("DPrdID", System.Type.GetType("System.String"))
                .Add("PrdID", System.Type.GetType("System.String"))
                .Add("AcctID", System.Type.GetType("System.String"))
                .Add("WhetherRepatriate", System.Type.GetType("System.String"))
                .Add("RepatriateCountry", System.Type.GetType("System.String"))
                .Add("DtOfLeaving", System.Type.GetType("System.String"))
                .Add("DtOfLandingIndia", System.Type.GetType("System.String"))
                .Add("PlaceOfLanding", System.Type.GetType("System.String"))
                .Add("AcctCyID", System.Type.GetType("System.String"))
                .Add("DConstituent", System.Type.GetType("System.String"))
                .Add("Constituent", System.Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("CUS_tAcctCharges")
            drRow = dsFlds.Tables("CUS_tAcctCharges").NewRow()
            dsFlds.Tables("CUS_tAcctCharges").Rows.Add(drRow)
            dcCol = dsFlds.Tables("CUS_tAcctCharges").Columns
            With dcCol
                .Add("ChargeId", System.Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("CUS_tMemTypes")
            drRow = dsFlds.Tables("CUS_tMemTypes").NewRow()
            dsFlds.Tables("CUS_tMemTypes").Rows.Add(drRow)
            dcCol = dsFlds.Tables("CUS_tMemTypes").Columns
            With dcCol
                ' These four columns share a prefix and the suffixes GrdXml, TotXml, DelRows and
                ' GridRecCnt, the same pattern CUS_tGeneral uses with the Detail prefix.
                .Add("Description_GrdXml", System.Type.GetType("System.String"))
                .Add("Description_TotXml", System.Type.GetType("System.String"))
                .Add("Description_DelRows", System.Type.GetType("System.String"))
                .Add("Description_GridRecCnt", System.Type.GetType("System.Int32"))
            End With

            dsFlds.Tables.Add("CUS_tMemSubmittedId")
            drRow = dsFlds.Tables("CUS_tMemSubmittedId").NewRow()
            dsFlds.Tables("CUS_tMemSubmittedId").Rows.Add(drRow)
            dcCol = dsFlds.Tables("CUS_tMemSubmittedId").Columns
            With dcCol
                .Add("DIdShrtDescr", System.Type.GetType("System.String"))
                .Add("IdShrtDescr", System.Type.GetType("System.String"))
                .Add("IdNo", System.Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("CUS_tGeneral")
            drRow = dsFlds.Tables("CUS_tGeneral").NewRow()
            dsFlds.Tables("CUS_tGeneral").Rows.Add(drRow)
            dcCol = dsFlds.Tables("CUS_tGeneral").Columns
            With dcCol
                .Add("Detail_GrdXml", System.Type.GetType("System.String"))
                .Add("Detail_TotXml", System.Type.GetType("System.String"))
                .Add("Detail_DelRows", System.Type.GetType("System.String"))
                .Add("Detail_GridRecCnt", System.Type.GetType("System.Int32"))
            End With

            dsFlds.Tables.Add("CUS_tDependentDetl")
            drRow = dsFlds.Tables("CUS_tDependentDetl").NewRow()
            dsFlds.Tables("CUS_tDependentDetl").Rows.Add(drRow)
            dcCol = dsFlds.Tables("CUS_tDependentDetl").Columns
            With dcCol
                .Add("Title", System.Type.GetType("System.String"))
                ' Carries the table name as a suffix, so it differs from the Initial column in
                ' CUS_tCusMst.
                .Add("Initial_CUS_tDependentDetl", System.Type.GetType("System.String"))
                .Add("DepndLName", System.Type.GetType("System.String"))
                .Add("DepndReln", System.Type.GetType("System.String"))
                .Add("DepndDOB", System.Type.GetType("System.String"))
            End With

            dsFlds.Tables.Add("TBLCONTROLDEF")
            drRow = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drRow)
            dcCol = dsFlds.Tables("TBLCONTROLDEF").Columns
            With dcCol
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With

            ' The columns are CTLID, ENABLE, VISIBLE, READONLY, ROWHIDE, CLEARCTL and FOCUSTOCTRL,
            ' each a string, in one row like every other table.
            dsFlds.Tables.Add("TBLOMTASK")
            drRow = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(drRow)
            dcCol = dsFlds.Tables("TBLOMTASK").Columns
            With dcCol
                .Add("CTLID", System.Type.GetType("System.String"))
                .Add("ENABLE", System.Type.GetType("System.String"))
                .Add("VISIBLE", System.Type.GetType("System.String"))
                .Add("READONLY", System.Type.GetType("System.String"))
                .Add("ROWHIDE", System.Type.GetType("System.String"))
                .Add("CLEARCTL", System.Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", System.Type.GetType("System.String"))
            End With
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
