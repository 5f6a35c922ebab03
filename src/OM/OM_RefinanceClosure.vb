Namespace OM_CustInfo

    ''' <summary>
    ''' The closure of an approved claim (RefiId, ClaimNo). Its page sends no grid, so a closure keeps the
    ''' claimed accounts that Claim details lists (BTNClaimProcess_new), all closed, and their total
    ''' outstanding as its amount. An approved closure closes the refinance: no new claim lists its accounts.
    ''' </summary>
    Public Class OM_RefinanceClosure
        Inherits WELNONO.OMCore.OMClaimScreen

        Public Sub New()
            MyBase.New("RefiId", "ClaimNo")
        End Sub

        Protected Overrides Function FnGridToKeep(ByVal StrXml As String, ByVal dsReq As DataSet) As String
            Dim StrRtn() As String = FnCallFrmUIEvent(StrXml, "BTNClaimProcess_new", "ServerClick")
            If StrRtn(0) <> "-1" Then Return Nothing
            Dim dsGrid As New DataSet
            dsGrid.ReadXml(New System.IO.StringReader(StrRtn(1)))
            Dim DblAmt As Double = 0
            For Each RowAcct As DataRow In dsGrid.Tables("Table1").Rows
                RowAcct("Claimed") = "Yes"
                DblAmt += Val(RowAcct("Totos"))
            Next
            dsReq.Tables("SAM_tClaim").Rows(0)("ClaimAmt") = DblAmt
            dsReq.Tables("SAM_tClaim").Rows(0)("TTNTotAmt") = DblAmt
            Return dsGrid.GetXml()
        End Function

    End Class

End Namespace
