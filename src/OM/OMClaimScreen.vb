Namespace OMCore

    ''' <summary>
    ''' Middle tier of the refinance claim screens. A claim (OM_Claim) keeps its grid of accounts in
    ''' TBLCONTROL.datagrid_claim as the XML of a data set named GRID (table GRID_DETAIL, Claimed Yes/No and
    ''' OSAMT a row). The screens that act on an approved claim (excess, rejection, replenishment, closure)
    ''' ask for it with BTNClaimProcess_new and get, as the second element, a GRID data set of three tables:
    ''' Table1 first (the claimed accounts, with Claimed, Rejected and Totos for the screen to mark and sum;
    ''' the screens that bind the whole data set show it), SAM_tClaim (the claim) and GRID_DETAIL (its grid).
    ''' </summary>
    Public MustInherit Class OMClaimScreen
        Inherits OMScreen

        Private ReadOnly StrClaimKeyFlds() As String

        Protected Sub New(ByVal ParamArray KeyFlds() As String)
            MyBase.New(KeyFlds)
            StrClaimKeyFlds = KeyFlds
        End Sub

        ''' <summary>A confirm that comes without the grid (TBLCONTROL.datagrid_claim, or gridclaimdet on the
        ''' rejection screen; a modify or a draft saved without listing the accounts again) keeps the grid of the
        ''' record's draft, pending or live version (when none has one, the grid FnGridToKeep gives): the pages
        ''' read the pending grid back out of the reply.</summary>
        Public Shadows Function FnSetToDB(ByVal StrXml As String, Optional ByVal blnOverride As Object = False) As String()
            Dim objMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
            Dim ColnReq() As Collection = New Collection() {}
            Dim dsReq As New DataSet("DETAIL")
            Dim StrReqErr As String = ""
            objMsg.FuncGetXMLString(StrXml, ColnReq, dsReq, StrReqErr, ScrXmlSchema)
            Dim StrTag As String = ""
            For Each ColnItem As Collection In ColnReq
                If ColnItem("NAME") = "evOprtnTag" Then StrTag = Trim(ColnItem("INNERTEXT"))
            Next
            For Each StrGridCol As String In New String() {"datagrid_claim", "gridclaimdet"}
                If Right(StrTag, 1) = "C" AndAlso dsReq.Tables.Contains("TBLCONTROL") AndAlso dsReq.Tables("TBLCONTROL").Columns.Contains(StrGridCol) AndAlso FnField(dsReq, StrGridCol) = "" Then
                    Dim StrKey As String = String.Join("|", StrClaimKeyFlds.Select(Function(StrFld) FnField(dsReq, StrFld)))
                    For Each StrState As String In New String() {"F", "U", "L"}
                        Dim RowRec As DataRow = FnFindRow(StrState, StrKey)
                        If RowRec IsNot Nothing AndAlso FnField(FnStoredData(RowRec), StrGridCol) <> "" Then
                            dsReq.Tables("TBLCONTROL").Rows(0)(StrGridCol) = FnField(FnStoredData(RowRec), StrGridCol)
                            StrXml = objMsg.FuncSetXMLString(ColnReq, dsReq, StrReqErr)
                            Exit For
                        End If
                    Next
                    If FnField(dsReq, StrGridCol) = "" Then
                        Dim StrKept As String = FnGridToKeep(StrXml, dsReq)
                        If Not String.IsNullOrEmpty(StrKept) Then
                            dsReq.Tables("TBLCONTROL").Rows(0)(StrGridCol) = StrKept
                            StrXml = objMsg.FuncSetXMLString(ColnReq, dsReq, StrReqErr)
                        End If
                    End If
                End If
            Next
            Return MyBase.FnSetToDB(StrXml, blnOverride)
        End Function

        ''' <summary>The grid that a confirm coming without one keeps when no version of the record has one (Nothing:
        ''' none); it may set the amounts of the request's data set (dsReq) that go with it.</summary>
        Protected Overridable Function FnGridToKeep(ByVal StrXml As String, ByVal dsReq As DataSet) As String
            Return Nothing
        End Function

        ''' <summary>The answer to U carries a GRID in the grid column even when it has none to give (nothing pending,
        ''' or a change kept without its grid): the pages cut the grid out of the reply at its GRID tag before they
        ''' read the answer, then show its message.</summary>
        Public Shadows Function FnFetchFrmDB(ByVal StrXml As String, Optional ByVal blnOverride As Object = False) As String()
            Dim StrRtn() As String = MyBase.FnFetchFrmDB(StrXml, blnOverride)
            Dim objMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
            Dim ColnRtn() As Collection = New Collection() {}
            Dim dsRtn As New DataSet("DETAIL")
            Dim StrRtnErr As String = ""
            If StrRtn(1).Contains("<GRID>") OrElse Not objMsg.FuncGetXMLString(StrRtn(1), ColnRtn, dsRtn, StrRtnErr, ScrXmlSchema) Then Return StrRtn
            If Not Left(FnTag(), 1) = "U" OrElse Not dsRtn.Tables.Contains("TBLCONTROL") OrElse dsRtn.Tables("TBLCONTROL").Rows.Count = 0 Then Return StrRtn
            Dim dsEmpty As New DataSet("GRID")
            dsEmpty.Tables.Add(FnGridTable())
            Using Wrt As New System.IO.StringWriter
                dsEmpty.WriteXml(Wrt, XmlWriteMode.WriteSchema)
                For Each StrGridCol As String In New String() {"datagrid_claim", "gridclaimdet"}
                    If dsRtn.Tables("TBLCONTROL").Columns.Contains(StrGridCol) Then dsRtn.Tables("TBLCONTROL").Rows(0)(StrGridCol) = Wrt.ToString
                Next
            End Using
            StrRtn(1) = objMsg.FuncSetXMLString(ColnRtn, dsRtn, StrRtnErr)
            Return StrRtn
        End Function

        ''' <summary>BTNClaimProcess_new answers the GRID data set as the second element (the pages read it as a
        ''' data set, not as a reply); the other events go the common way.</summary>
        Public Shadows Function FnCallFrmUIEvent(ByVal StrXml As String, ByVal CtlName As String, ByVal EventName As String, Optional ByVal Arg4 As Object = Nothing, Optional ByVal Arg5 As Object = Nothing) As String()
            If CtlName <> "BTNClaimProcess_new" Then Return MyBase.FnCallFrmUIEvent(StrXml, CtlName, EventName, Arg4, Arg5)
            Dim StrRtn() As String = FnRun(StrXml, AddressOf FnClaimOfScreen)
            If StrRtn(0) = "-1" Then Return New String() {StrRtn(0), StrRtn(2), ""}
            Return StrRtn
        End Function

        ''' <summary>The approved claim of the refinance (RefiId) with the claim number (ClaimNo) of the screen.</summary>
        Private Function FnClaimOfScreen() As String
            Dim dsClaim As DataSet = Nothing
            For Each RowClaim As DataRow In FnQuery("SELECT * FROM OM_REC WHERE Family = 'OM_Claim' AND State = 'L' AND substr(RecKey, 1, length(@p0)) = @p0", FnField(dsFlds, "RefiId") & "|").Rows
                If FnField(FnStoredData(RowClaim), "ClaimNo") = FnField(dsFlds, "ClaimNo") Then dsClaim = FnStoredData(RowClaim)
            Next
            If dsClaim Is Nothing Then Return FnRefuse("No approved claim for this refinance and claim number")

            Dim dsGrid As New DataSet("GRID")
            Dim TblDet As DataTable = dsGrid.Tables.Add("Table1")
            Dim TblClaimGrid As DataTable = FnClaimGrid(dsClaim).Tables("GRID_DETAIL")
            For Each StrCol As String In New String() {"BRID", "CUSID", "ACCTID", "SANCAMT", "DISBAMT", "OSAMT", "Totos", "Claimed", "Rejected"}
                TblDet.Columns.Add(StrCol, GetType(String))
            Next
            For Each RowAcct As DataRow In TblClaimGrid.Rows
                If RowAcct("Claimed").ToString = "Yes" Then
                    TblDet.Rows.Add(RowAcct("BRID"), RowAcct("CUSID"), RowAcct("ACCTID"), RowAcct("SANCAMT"), RowAcct("DISBAMT"), RowAcct("OSAMT"), RowAcct("OSAMT"), "No", "No")
                End If
            Next
            If TblDet.Rows.Count = 0 Then Return FnRefuse("The claim has no claimed accounts")
            dsGrid.Tables.Add(dsClaim.Tables("SAM_tClaim").Copy())
            dsGrid.Tables.Add(TblClaimGrid.Copy())
            StrExtra = dsGrid.GetXml()
            Return "-1"
        End Function

        ''' <summary>The data set of a stored version (a row of OM_REC).</summary>
        Protected Function FnStoredData(ByVal RowRec As DataRow) As DataSet
            Dim dsData As New DataSet
            dsData.ReadXml(New System.IO.StringReader(CStr(RowRec("DataXml"))), XmlReadMode.ReadSchema)
            Return dsData
        End Function

        ''' <summary>The GRID data set a claim keeps in TBLCONTROL.datagrid_claim (an empty GRID_DETAIL when none).</summary>
        Protected Function FnClaimGrid(ByVal dsClaim As DataSet) As DataSet
            Dim dsGrid As New DataSet("GRID")
            Dim StrGrid As String = FnField(dsClaim, "datagrid_claim")
            If Not String.IsNullOrEmpty(StrGrid) Then dsGrid.ReadXml(New System.IO.StringReader(StrGrid))
            If Not dsGrid.Tables.Contains("GRID_DETAIL") Then dsGrid.Tables.Add(FnGridTable())
            Return dsGrid
        End Function

        ''' <summary>The columns of a claim's grid: an account a row, the Claimed column last (the page's drop-down).</summary>
        Protected Function FnGridTable() As DataTable
            Dim TblGrid As New DataTable("GRID_DETAIL")
            For Each StrCol As String In New String() {"BRID", "CUSID", "ACCTID", "SANCAMT", "DISBAMT", "SANCDT", "OSAMT", "LOCTN", "CATEGORY", "ROI", "EMI", "IIR", "Claimed"}
                TblGrid.Columns.Add(StrCol, GetType(String))
            Next
            Return TblGrid
        End Function

    End Class

End Namespace
