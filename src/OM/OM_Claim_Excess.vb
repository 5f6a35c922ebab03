Namespace OM_CustInfo

    Public Class OM_Claim_Excess
        Inherits WELNONO.OMCore.OMClaimScreen

        Public Sub New()
            MyBase.New("RefiId", "ClaimNo")
        End Sub

    End Class

End Namespace
