Namespace OM_CustInfo

    Public Class OM_Billupdation
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("BranchID", "EmpNo", "Year", "Desig", "Month")
        End Sub

        ''' <summary>First load: an empty branch takes the user's. The updation screens keep the branch,
        ''' a key field, locked, so it is filled here or by Get It.</summary>
        Public Shadows Function FnInitPage(ByVal StrXml As String, Optional ByVal blnOverride As Object = False) As String()
            Return FnRun(StrXml, AddressOf FnInitBranch)
        End Function

        Private Function FnInitBranch() As String
            For Each Tbl As DataTable In dsFlds.Tables
                If Tbl.Columns.Contains("BranchID") AndAlso Tbl.Rows.Count > 0 AndAlso FnCell(Tbl, "BranchID") = "" Then
                    Tbl.Rows(0)("BranchID") = FnRtnColValue("evBrId")
                End If
            Next
            Return "-1"
        End Function

    End Class

End Namespace
