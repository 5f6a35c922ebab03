Namespace OM_CustInfo

    Public Class OM_Claim
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("RefiId", "RefiAc", "EligiId")
        End Sub

    End Class

End Namespace
