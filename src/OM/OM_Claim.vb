Namespace OM_CustInfo

    ''' <summary>
    ''' A claim on a refinance (RefiId) for an eligibility (EligiId). BTNClaimProcess lists, as the third
    ''' element, the claimable accounts: the approved accounts created for claim under the refinance (only
    ''' the account RefiAc when given) that no other claim holds as claimed; none once a closure of the
    ''' refinance is approved. The page marks them Yes or No and keeps the grid with the claim;
    ''' FnCallFrmUnauthorized gives the grid of the pending claim.
    ''' </summary>
    Public Class OM_Claim
        Inherits WELNONO.OMCore.OMClaimScreen

        Public Sub New()
            MyBase.New("RefiId", "EligiId")
        End Sub

        Protected Overrides Function FnUIEvent(ByVal CtlName As String, ByVal EventName As String, ByVal Arg4 As Object, ByVal Arg5 As Object) As String
            If CtlName <> "BTNClaimProcess" Then Return "-1"
            Dim StrRefiId As String = FnField(dsFlds, "RefiId")
            Dim StrRefiAc As String = FnField(dsFlds, "RefiAc")
            If String.IsNullOrEmpty(StrRefiId) Then Return FnRefuse("Enter the refinance id")
            If FnQuery("SELECT RecId FROM OM_REC WHERE Family = 'OM_RefinanceClosure' AND State = 'L' AND substr(RecKey, 1, length(@p0)) = @p0", StrRefiId & "|").Rows.Count > 0 Then
                Return FnRefuse("The refinance is closed: no account can be claimed on it")
            End If
            Dim LstClaimed As List(Of String) = FnClaimedAccounts()
            Dim dsGrid As New DataSet("GRID")
            Dim TblGrid As DataTable = FnGridTable()
            dsGrid.Tables.Add(TblGrid)
            For Each RowRec As DataRow In FnQuery("SELECT * FROM OM_REC WHERE Family = 'OM_RefinanceAcCrtn' AND State = 'L' ORDER BY RecKey").Rows
                Dim dsAcct As DataSet = FnStoredData(RowRec)
                Dim StrAcct As String = FnField(dsAcct, "RefiAcNum")
                If FnField(dsAcct, "RefiID") = StrRefiId AndAlso (String.IsNullOrEmpty(StrRefiAc) OrElse StrAcct = StrRefiAc) AndAlso Not LstClaimed.Contains(StrAcct) Then
                    TblGrid.Rows.Add(RowRec("BrId"), FnField(dsAcct, "Borrw"), StrAcct, FnField(dsAcct, "ClaimAmt"), FnField(dsAcct, "DisbAmt"), FnField(dsAcct, "DisbDt"),
                                     FnAmount(FnField(dsAcct, "RefiOS")), "", FnField(dsAcct, "Catg"), FnField(dsAcct, "IntrRt"), FnField(dsAcct, "EMIAmt"), FnField(dsAcct, "IntrCalc"), "No")
                End If
            Next
            If TblGrid.Rows.Count = 0 Then Return FnRefuse("No claimable accounts for this refinance")
            StrExtra = dsGrid.GetXml()
            Return "-1"
        End Function

        ''' <summary>The accounts marked claimed in the approved and pending claims of the refinance under other keys.</summary>
        Private Function FnClaimedAccounts() As List(Of String)
            Dim LstClaimed As New List(Of String)
            Dim StrRefi As String = FnField(dsFlds, "RefiId") & "|"
            For Each RowRec As DataRow In FnQuery("SELECT * FROM OM_REC WHERE Family = 'OM_Claim' AND State IN ('L', 'U') AND substr(RecKey, 1, length(@p0)) = @p0 AND RecKey <> @p1",
                                                  StrRefi, StrRefi & FnField(dsFlds, "EligiId")).Rows
                For Each RowAcct As DataRow In FnClaimGrid(FnStoredData(RowRec)).Tables("GRID_DETAIL").Rows
                    If RowAcct("Claimed").ToString = "Yes" Then LstClaimed.Add(RowAcct("ACCTID").ToString)
                Next
            Next
            Return LstClaimed
        End Function

        Private Function FnAmount(ByVal StrAmt As String) As String
            If String.IsNullOrEmpty(StrAmt) Then Return "0"
            Return StrAmt
        End Function

        ''' <summary>The grid of the pending claim (the third element), after the page has fetched it with U.</summary>
        Public Function FnCallFrmUnauthorized(ByVal StrXml As String, ByVal CtlName As String, ByVal EventName As String, Optional ByVal blnOverride As Object = False) As String()
            Return FnRun(StrXml, AddressOf FnPendingGrid)
        End Function

        Private Function FnPendingGrid() As String
            Dim RowPend As DataRow = FnFindRow("U")
            If RowPend Is Nothing Then Return FnRefuse("No unauthorised change found for this key")
            StrExtra = FnClaimGrid(FnStoredData(RowPend)).GetXml()
            Return "-1"
        End Function

    End Class

End Namespace
