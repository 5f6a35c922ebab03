Namespace DAL_CustInfo

    Public Class DAL_RefinanceClosure
    End Class

End Namespace
