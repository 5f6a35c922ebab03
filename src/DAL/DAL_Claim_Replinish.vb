Namespace DAL_CustInfo

    Public Class DAL_Claim_Replinish
    End Class

End Namespace
