Namespace OM_CustInfo

    Public Class OM_RefinanceAcCrtn
        Inherits WELNONO.OMCore.OMScreen

        Public Sub New()
            MyBase.New("RefiID", "RefiAcNum")
        End Sub

    End Class

End Namespace
