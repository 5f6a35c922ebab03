Namespace DAL_CustInfo

    ''' <summary>Required in each row: the balance (both of the screen's sheet forms have it; a statement line leaves the debit, the credit or the cheque number empty).</summary>
    Public Class DAL_BRSBRIDFETCH_CCC
        Inherits WELNONO.OMCore.DALUpload

        Public Sub New()
            MyBase.New("Balance")
        End Sub

    End Class

End Namespace
