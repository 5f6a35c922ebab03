Namespace DAL_CustInfo

    Public Class DAL_Claim_Reject
    End Class

End Namespace
