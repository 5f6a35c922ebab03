Namespace DAL_CustInfo

    Public Class DAL_Claim_Excess
    End Class

End Namespace
