Namespace OM_CustInfo

    Public Class OM_Claim_Excess
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("RefiId", "RefiAc", "ClaimNo", "ClaimAmt", "TotAmt", "EligiId", "AsonDate")
        End Sub

    End Class

End Namespace
